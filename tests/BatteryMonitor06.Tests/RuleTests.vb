Imports System.IO
Imports System.IO.Ports
Imports System.Threading.Tasks

' The rules the jobs rest on: Modbus CRC, the conversions, the telegram header, and where and in
' which colour cell voltages land.
<Collection("Device")>
Public Class RuleTests
    ''' <summary>
    ''' Shared device fixture that xUnit passes to the constructor; the "Device" collection makes
    ''' these tests run one after another against the same fixture.
    ''' </summary>
    Private ReadOnly Fixture As Device

    Public Sub New(ByVal Fixture As Device)
        Me.Fixture = Fixture
    End Sub

    <Fact>
    Public Sub ModbusFrames_CrcAndFieldsLowByteFirst()
        ' CRCs come back as four hex digits with the low byte first: the Modbus CRC of 01 03 00 00
        ' 00 01 is 0A84, which is written here as "840A".
        Assert.Equal("840A", CalcCRC("010300000001"))
        Assert.Equal("31CA", CalcCRC("010400000001"))
        ' The count limits the CRC to the first six bytes, so the trailing FF has no effect and
        ' the result matches the string form above.
        Assert.Equal("840A", CRC(New Byte() {1, 3, 0, 0, 0, 1, &HFF}, 6))
        Dim Fields(6) As Object
        ' The reply is split into address, function, four words and a remainder; each word's two
        ' bytes are swapped, so "3412" becomes "1234".
        MB_DataSelect("010334127856BC9AF0DEAB", Fields(0), Fields(1), Fields(2), Fields(3), Fields(4), Fields(5), Fields(6))
        Assert.Equal({"01", "03", "1234", "5678", "9ABC", "DEF0", "AB"}, Fields)
    End Sub

    ' Opens PortName on the Direkt tab, with CMC 1 marked present.
    Private Shared Sub OpenWithUnitOne(ByVal F As frmStart, ByVal PortName As String)
        ' Closing first lets the open below succeed even if a port is already open from an earlier
        ' test.
        F.Tab.SelectedTab = F.tabDirect
        F.btnComClose.PerformClick()
        F.cboComPort.Text = PortName
        F.btnComOpen.PerformClick()
        ' The test relies on this label text to mark unit 1 as present.
        F.indBMS1.Text = "CMC 1"
    End Sub

    <Fact>
    Public Sub DirectTelegram_FlagsReplyWithWrongCrc()
        Dim F As frmStart = Device.NewForm()
        Dim Other As String = Path.Combine(Device.Folder, "ttyOther")
        ' Fixture.StartPair joins Other and ttyPeer, so the form's port and Peer below exchange
        ' bytes.
        Fixture.StartPair(Other, Path.Combine(Device.Folder, "ttyPeer"))
        Using Peer As New SerialPort(Path.Combine(Device.Folder, "ttyPeer"))
            Peer.Open()
            Device.Run(Sub() OpenWithUnitOne(F, Other))
            ' Answers the next request with a reply whose CRC is wrong.
            Dim AnswerWithBadCrc As Func(Of Task) = Function() Task.Run(Sub()
                                                                          ' A read request is eight bytes: address, function,
                                                                          ' two start bytes, two count bytes and two CRC
                                                                          ' bytes.
                                                                          Do While Peer.BytesToRead < 8
                                                                              Threading.Thread.Sleep(20)
                                                                          Loop
                                                                          Peer.DiscardInBuffer()
                                                                          ' The reply is 01 04 02 0005 followed by 12 34 in
                                                                          ' place of the real CRC of those five bytes.
                                                                          Peer.Write(New Byte() {1, 4, 2, 0, 5, &H12, &H34}, 0, 7)
                                                                      End Sub)
            Dim Answer As Task = AnswerWithBadCrc()
            ' Device.Messages collects the message box text raised while the click runs.
            Assert.Equal("Checksum falsch" & vbLf, Device.Messages(Sub() F.cmdWriteRTU.PerformClick()))
            Answer.Wait()
            Device.Run(Sub()
                           ' The received CRC bytes, the CRC recomputed from the reply, and the
                           ' decoded data value 5 all still reach the form, even though the check
                           ' failed.
                           Assert.Equal("1234", F.txtRecDataCRC0.Text & F.txtRecDataCRC1.Text)
                           Assert.Equal(CalcCRC("0104020005"), F.txtRecDataCRC2.Text & F.txtRecDataCRC3.Text)
                           Assert.Equal(5, CInt(F.dgvDataDezimal.Rows(0).Cells(0).Value))
                       End Sub)
            ' The reading itself hands the mismatch to its caller.
            Answer = AnswerWithBadCrc()
            Dim Fehl As Integer
            Device.Run(Sub()
                           MB_WriteRTU("010400000001")
                           MB_DataRec(Fehl, 0)
                       End Sub)
            ' Fehl = 2 is the code MB_DataRec hands back for a CRC mismatch.
            Assert.Equal(2, Fehl)
        End Using
    End Sub

    <Fact>
    Public Sub Monitor_ReadsEachPresentUnitAtItsAddress()
        Dim F As frmStart = Device.NewForm()
        Dim Two As String = Path.Combine(Device.Folder, "ttyTwo")
        Fixture.StartUnits(Two, "1,2")
        Device.Run(Sub()
                       OpenWithUnitOne(F, Two)
                       F.indBMS2.Text = "CMC 2"
                       ' Clearing the terminal first means only the telegrams sent by this read
                       ' are checked.
                       F.cmdClearTerm.PerformClick()
                       F.Tab.SelectedTab = F.tabMon
                       F.btn1Lesen.PerformClick()
                       ' Unit 2's cells, relay status and error count.
                       For Each Telegram As String In {"02040065" & (Device.Cells * Device.Modules).ToString("X4"), "020400280001", "020400440001"}
                           ' Each telegram is expected to begin a new line in the send log.
                           Assert.Contains(vbCrLf & Telegram, F.txtTermSend.Text)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub Conversions_HexBitsAndMillivolts()
        ' 256 does not fit in one byte and yields "00".
        Assert.Equal({"0A", "FF", "00"}, {DezToByte2(10), DezToByte2(255), DezToByte2(256)})
        ' 70000 is 11170 hex and keeps only its low four digits, "1170"; negative input yields
        ' "0000".
        Assert.Equal({"012C", "1170", "0000", "0000"}, {DezToByte4(300), DezToByte4(70000), DezToByte4(0), DezToByte4(-5)})
        ' 0CE4 is 3300 mV, shown as 3.3 in volts in the current culture's format.
        Assert.Equal(Format(3.3, "0.##"), Calc_mV("0CE4"))
        ' 300 exceeds eight bits and saturates to all ones, and −1 gives all zeros.
        Assert.Equal({"00000101", "11111111", "00000000"}, {DezToBin(5), DezToBin(300), DezToBin(-1)})
        Assert.Equal({"00011170", "00000000"}, {DezLongToByte8(70000), DezLongToByte8(0)})
        Assert.Equal(65535L, DezAusHexWert("&HFFFF"))
        Assert.Equal("ab", TrennSemi(" ab "))
        ' Bit positions count from 1 at the lowest bit, so position 5 is value 16: 0F becomes 1F.
        Assert.Equal(CByte(&H1F), SetBitInByte(&HF, 5, 1))
        Assert.Equal(CByte(&H1E), SetBitInByte(&H1F, 1, 0))
    End Sub

    <Fact>
    Public Sub Header_EachFieldEditedInPlace()
        Dim F As frmStart = Device.Form()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabDirect
                       F.cboFunc.SelectedIndex = 0
                       F.ntxtAdr.Value = 17
                       F.ntxtStart.Value = 300
                       F.ntxtAnzahl.Value = 5
                       ' Address 17 is 11, function index 0 is 04, and start 300 is 012C.
                       Assert.Equal("11 04 012C 0005", F.lblHeader.Text)
                       Assert.Equal(CalcCRC("1104012C0005"), F.txtCRC.Text)
                       F.cboFunc.SelectedIndex = 1
                       ' Index 1 selects function 10. Its byte count is 5 registers × 2 bytes =
                       ' 0A.
                       Assert.Equal("11 10 012C 0005", F.lblHeader.Text)
                       Assert.Equal("0A", F.lblBytes.Text)
                       F.ntxtAdr.Value = 1
                       ' The CRC covers the header and ten zero data bytes, which are 20 hex
                       ' zeros.
                       Assert.Equal(CalcCRC("0110012C0005" & StrDup(20, "0"c)), F.txtCRC.Text)
                       ' These steps put the shared form back to 01 04 0000 0001 for tests that
                       ' use it after this one.
                       F.ntxtStart.Value = 0
                       F.ntxtAnzahl.Value = 1
                       F.cboFunc.SelectedIndex = 0
                       Assert.Equal("01 04 0000 0001", F.lblHeader.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ShowVolt_FillsWordsRowByRow()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabMon
                       F.btnEingabeConfig.PerformClick()
                       F.txtAnzZellen.Text = "3"
                       F.txtAnzModule.Text = "2"
                       ' The reply has 0C data bytes: the words 03E8 through 1770, which are 1000
                       ' to 6000 mV, followed by 00FF.
                       F.lblReceive_Direct.Text = "01040C03E807D00BB80FA01388177000FF"
                       ShowVolt()
                       ' Each row is one module and each column one cell, so three cells fill row
                       ' 0 before row 1 begins.
                       Assert.Equal({"1", "2", "3"}, {F.dgrCellVolt.Rows(0).Cells(0).Value, F.dgrCellVolt.Rows(0).Cells(1).Value, F.dgrCellVolt.Rows(0).Cells(2).Value})
                       Assert.Equal({"4", "5", "6"}, {F.dgrCellVolt.Rows(1).Cells(0).Value, F.dgrCellVolt.Rows(1).Cells(1).Value, F.dgrCellVolt.Rows(1).Cells(2).Value})
                   End Sub)
    End Sub

    <Fact>
    Public Sub CellColours_LimitsInclusiveAndEmptyWhite()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabMon
                       F.btnEingabeConfig.PerformClick()
                       F.txtAnzZellen.Text = "5"
                       F.txtAnzModule.Text = "1"
                       F.btnClearCellVolt.PerformClick()
                       Dim Values() As String = {Format(3.2, "0.##"), Format(4.25, "0.##"), Format(3.19, "0.##"), Format(4.26, "0.##")}
                       For Column As Integer = 0 To 3
                           F.dgrCellVolt.Rows(0).Cells(Column).Value = Values(Column)
                       Next
                       F.udObere.Value = 4.3D
                       ' Setting 4.3 first means that 4.25 is a real change of value, which makes
                       ' the control's change handling recolour the grid.
                       F.udObere.Value = 4.25D
                       Dim Colours = Enumerable.Range(0, 5).Select(Function(Column) F.dgrCellVolt.Rows(0).Cells(Column).Style.BackColor)
                       ' 3.2 and 4.25 lie on the limits and stay green. 3.19 is below and turns
                       ' Wheat, 4.26 is above and turns Coral, and the empty fifth cell stays
                       ' White.
                       Assert.Equal({Color.LightGreen, Color.LightGreen, Color.Wheat, Color.Coral, Color.White}, Colours.ToArray())
                   End Sub)
    End Sub
End Class
