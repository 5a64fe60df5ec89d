Imports System.IO
Imports System.Threading
Imports Program = BatteryMonitor06.My.MyProject

' One test a job of ../shared/JOBS.md, through the main window as the program joins it, against the
' device stand-in with the registers of Device.
<Collection("Device")>
Public Class JobTests

    ''' <summary>
    ''' Label controls have no PerformClick, so this calls the protected Control.OnClick through
    ''' reflection, which raises the control's Click handlers as a user click would. It runs on the
    ''' calling thread, so tests call it inside Device.Run, where the window lives.
    ''' </summary>
    Private Shared Sub Click(ByVal Target As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Looks up a non-public instance method of frmStart by name and invokes it with the given
    ''' arguments. An exception thrown inside the method reaches the test wrapped in a
    ''' TargetInvocationException, and a message box it shows still has to be closed through
    ''' Device.Messages.
    ''' </summary>
    Private Shared Sub CallPrivate(ByVal F As frmStart, ByVal Name As String, ByVal ParamArray Arguments() As Object)
        GetType(frmStart).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Arguments)
    End Sub

    ''' <summary>
    ''' Formats millivolts as volts with at most two decimals and no trailing zeros, the way the
    ''' expected cell texts are built. For example, 3150 gives "3.15", 3200 gives "3.2" and 3000
    ''' gives "3". The decimal separator follows the current culture.
    ''' </summary>
    Private Shared Function Volts(ByVal Millivolts As Integer) As String
        Return Format(Millivolts / 1000, "0.##")
    End Function

    ''' <summary>
    ''' The width and height are stored before the window loads, so the assertions show the load
    ''' reading them back. The port name is saved by NewForm, and the load opens that port and
    ''' scans. The title check pads the minor version to two digits: version 1.5 gives " Version
    ''' 1.05".
    ''' </summary>
    <Fact>
    Public Sub Start_LoadsWindowOpensSavedPortAndShowsScan()
        ' Closing any open window first means the size settings written next are the last ones
        ' before the new window loads.
        Device.CloseForm()
        SaveSetting("BatteryMonitor", "Startup", "Width", "1100")
        SaveSetting("BatteryMonitor", "Startup", "Height", "800")
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       Assert.EndsWith(String.Format(" Version {0}.{1:00}", GetType(frmStart).Assembly.GetName().Version.Major, GetType(frmStart).Assembly.GetName().Version.Minor), F.Text)
                       Assert.Equal(New Size(1100, 800), F.Size)
                       Assert.True(F.Comm1.IsOpen)
                       Assert.Equal(IO.Ports.Parity.None, F.Comm1.Parity)
                       Assert.Equal(Device.Port, F.cboComPort.Text)
                       Assert.Equal(Color.LightGreen, F.picOpen.BackColor)
                       Assert.Equal(32, F.dgvParameter.RowCount)
                       Assert.Equal(12, F.dgvDataRec.ColumnCount)
                       Assert.Contains("CMC 1 found", F.txtStartup.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SerialPort_OpensClosesAndReportsMissingPort()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       ' The port buttons sit on the direct tab. PerformClick does nothing on a
                       ' control that cannot be selected, so that tab is shown before they are
                       ' clicked.
                       F.Tab.SelectedTab = F.tabDirect
                       F.btnComClose.PerformClick()
                       Assert.False(F.Comm1.IsOpen)
                       Assert.Equal(Color.Red, F.picOpen.BackColor)
                       Assert.True(F.cboComPort.Enabled)
                       Assert.Equal("No CMC 1", F.indBMS1.Text)
                       F.btnNewPort.PerformClick()
                       ' The refresh lists only the names the system reports. The socat link in
                       ' the temp folder is compared through GetPortNames as well, rather than
                       ' assumed to be among them.
                       Assert.Equal(IO.Ports.SerialPort.GetPortNames().Length, F.cboComPort.Items.Count)
                       ' A path in the test folder that does not exist, so opening fails.
                       F.cboComPort.Text = Path.Combine(Device.Folder, "none")
                   End Sub)
        ' The failed open shows a modal message box. Messages closes it and returns its text;
        ' otherwise the box would block the UI thread.
        Assert.StartsWith("Error Com Open: ", Device.Messages(Sub() F.btnComOpen.PerformClick()))
        Device.Run(Sub()
                       Assert.Equal(Color.Red, F.picOpen.BackColor)
                       ' Reopening the real link restores the green lamp and locks the port
                       ' choice.
                       F.cboComPort.Text = Device.Port
                       F.btnComOpen.PerformClick()
                       Assert.True(F.Comm1.IsOpen)
                       Assert.Equal(Color.LightGreen, F.picOpen.BackColor)
                       Assert.False(F.cboComPort.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub StartUpScan_ReportsUnitOneWithItsCountsAndNoPort()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       ' Wrong counts are typed in first, so the assertions show the scan
                       ' replacing them with the unit's values from registers 13h and 49h.
                       F.txtAnzZellen.Text = "5"
                       F.txtAnzModule.Text = "3"
                       F.btnStartUp.PerformClick()
                       Assert.Equal(Device.Port & " connected" & vbCrLf &
                                    String.Format("CMC 1 found. Version: {0:X4}.{1:X4}", Device.Registers(&H2D), Device.Registers(&H2E)) & vbCrLf &
                                    "Anzahl Slaves = " & Device.Registers(&H12).ToString("X4") & vbCrLf &
                                    "Anzahl Zellen = " & Device.Cells & vbCrLf &
                                    "Anzahl Balancer (graphisch) = " & Convert.ToString(Device.Modules, 2).PadLeft(8, "0"c) & vbCrLf &
                                    "CMC 2 not found" & vbCrLf & "CMC 3 not found" & vbCrLf & "CMC 4 not found" & vbCrLf, F.txtStartup.Text)
                       Assert.Equal(Color.PaleGreen, F.indBMS1.BackColor)
                       Assert.Equal("No CMC 2", F.indBMS2.Text)
                       Assert.Equal(Color.LightGray, F.indBMS4.BackColor)
                       Assert.Equal(CStr(Device.Cells), F.txtAnzZellen.Text)
                       Assert.Equal(CStr(Device.Modules), F.txtAnzModule.Text)
                       ' The cell grid follows the scanned counts: 14 columns for the cells and 2
                       ' rows for the modules.
                       Assert.Equal(Device.Cells, F.dgrCellVolt.ColumnCount)
                       Assert.Equal(Device.Modules, F.dgrCellVolt.RowCount)

                       F.Tab.SelectedTab = F.tabDirect
                       F.btnComClose.PerformClick()
                       ' With the port closed, the scan writes its result into the text box rather
                       ' than a message box, so no Messages wrapper is needed.
                       F.btnStartUp.PerformClick()
                       Assert.Equal("NO COM CONNECTED", F.txtStartup.Text)
                       Assert.Equal("No CMC 1", F.indBMS1.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DirectTelegram_ReadsWithFunction4AndWritesWithFunction16()
        Dim F As frmStart = Device.NewForm()
        Dim Count As Integer = Device.Cells * Device.Modules
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabDirect
                       F.ntxtStart.Value = &H65
                       F.ntxtAnzahl.Value = Count
                       ' The header shows address, function, start and count in hex. For 28 words
                       ' from 65h this is "01 04 0065 001C".
                       Assert.Equal("01 04 0065 " & Count.ToString("X4"), F.lblHeader.Text)
                       F.cmdWriteRTU.PerformClick()
                       ' Echo of address and function, then the byte count 2 × 28 = 56, shown as
                       ' "38".
                       Assert.Equal({"01", "04", (2 * Count).ToString("X2")}, {F.lblDataRec0.Text, F.lblDataRec1.Text, F.lblDataRec2.Text})
                       ' The two pairs of CRC boxes must agree.
                       Assert.Equal(F.txtRecDataCRC2.Text & F.txtRecDataCRC3.Text, F.txtRecDataCRC0.Text & F.txtRecDataCRC1.Text)
                       ' The data grid has 12 columns, so 28 words fill (28 + 11) \ 12 = 3 rows.
                       Assert.Equal((Count + 11) \ 12, F.dgvDataRec.RowCount)
                       For k As Integer = 0 To Count - 1
                           ' Word k sits at row k \ 12, column k Mod 12. For example, k = 13 lands
                           ' at row 1, column 1 as 3650 mV, hex "0E42".
                           Assert.Equal(Device.CellMillivolts(k).ToString("X4"), F.dgvDataRec.Rows(k \ 12).Cells(k Mod 12).Value)
                           Assert.Equal(Device.CellMillivolts(k), CInt(F.dgvDataDezimal.Rows(k \ 12).Cells(k Mod 12).Value))
                       Next

                       F.cboFunc.SelectedIndex = 1
                       F.ntxtStart.Value = 256
                       F.ntxtAnzahl.Value = 2
                       F.dgvDataSend.Rows(0).Cells(0).Value = 1234
                       F.dgvDataSend.Rows(0).Cells(1).Value = 4321
                       F.dgvDataSend.CurrentCell = F.dgvDataSend.Rows(0).Cells(1)
                       Assert.Equal("01 10 0100 0002", F.lblHeader.Text)
                       ' The send words appear in hex, each followed by a space: 1234 is 04D2 and
                       ' 4321 is 10E1.
                       Assert.Equal("04D2 10E1 ", F.lblDaten.Text)
                   End Sub)
        ' The reply to function 16 carries no data words, which the window reports.
        Assert.Equal("Empfangene Datenspalten = 0" & vbLf, Device.Messages(Sub() F.cmdWriteRTU.PerformClick()))
        Device.Run(Sub()
                       F.cboFunc.SelectedIndex = 0
                       F.cmdWriteRTU.PerformClick()
                       Assert.Equal(1234, CInt(F.dgvDataDezimal.Rows(0).Cells(0).Value))
                       Assert.Equal(4321, CInt(F.dgvDataDezimal.Rows(0).Cells(1).Value))
                       F.btnComClose.PerformClick()
                   End Sub)
        ' With the port closed, sending reports through a message box, hence Messages.
        Assert.Equal("No Com Connected" & vbLf, Device.Messages(Sub() F.cmdWriteRTU.PerformClick()))
    End Sub

    <Fact>
    Public Sub CyclicTelegram_RepeatsUntilStopped()
        Dim F As frmStart = Device.NewForm()
        Dim Sent As Integer
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabDirect
                       F.udZyklus.Value = 2.5D
                       ' The cycle field is in seconds and the timer interval in milliseconds: 2.5
                       ' gives 2500.
                       Assert.Equal(2500, F.TimerZyklus.Interval)
                       F.udZyklus.Value = 1
                       F.txtTermSend.Text = ""
                       ' The send terminal is cleared so that each line ending in vbCrLf counts
                       ' one cyclic telegram.
                       F.btnTimerOn.PerformClick()
                   End Sub)
        ' The test thread sleeps while the separate UI thread keeps pumping messages, so the
        ' 1-second timer keeps firing. About three sends are expected in 3.6 s, and the range
        ' allows for timing jitter.
        Thread.Sleep(3600)
        Device.Run(Sub()
                       F.btnTimerOff.PerformClick()
                       Sent = Split(F.txtTermSend.Text, vbCrLf).Length - 1
                   End Sub)
        Assert.InRange(Sent, 2, 4)
        ' After the stop, two more seconds must add no telegram.
        Thread.Sleep(2000)
        Device.Run(Sub() Assert.Equal(Sent, Split(F.txtTermSend.Text, vbCrLf).Length - 1))
    End Sub

    <Fact>
    Public Sub Terminal_ShowsTrafficAndClears()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabDirect
                       F.cmdClearTerm.PerformClick()
                       F.ntxtStart.Value = &H65
                       F.ntxtAnzahl.Value = 2
                       F.cmdWriteRTU.PerformClick()
                       ' The reply carries byte count 04 and the words 3000 and 3050, i.e. 0BB8
                       ' and 0BEA. Each terminal line is the hex text followed by CalcCRC of that
                       ' text.
                       Dim Reply As String = "010404" & Device.CellMillivolts(0).ToString("X4") & Device.CellMillivolts(1).ToString("X4")
                       Assert.Equal("010400650002" & CalcCRC("010400650002") & vbCrLf, F.txtTermSend.Text)
                       Assert.Equal(Reply & CalcCRC(Reply) & vbCrLf, F.txtTermRec.Text)
                       F.cmdClearTerm.PerformClick()
                       Assert.Equal("", F.txtTermSend.Text & F.txtTermRec.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub MonitorOnce_ShowsCellsColouredAndUnitValues()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabMon
                       F.btn1Lesen.PerformClick()
                       For k As Integer = 0 To Device.Cells * Device.Modules - 1
                           ' Cell k appears at row k \ 14, column k Mod 14, formatted like Volts.
                           Assert.Equal(Volts(Device.CellMillivolts(k)), F.dgrCellVolt.Rows(k \ Device.Cells).Cells(k Mod Device.Cells).Value)
                       Next
                       ' The rows must not be collapsed below the height of the grid font.
                       Assert.True(F.dgrCellVolt.Rows(0).Height >= F.dgrCellVolt.DefaultCellStyle.Font.Height)
                       ' Cells 3, 4, 25 and 26 hold 3.15, 3.20, 4.25 and 4.30 V against the limits 3.20 and 4.25.
                       Dim Colour = Function(k As Integer) F.dgrCellVolt.Rows(k \ Device.Cells).Cells(k Mod Device.Cells).Style.BackColor
                       ' The results show that a value exactly on a limit, 3.20 or 4.25 V, counts
                       ' as inside the range.
                       Assert.Equal({Color.Wheat, Color.LightGreen, Color.LightGreen, Color.Coral}, {Colour(3), Colour(4), Colour(25), Colour(26)})
                       Assert.Equal(CStr(Device.Registers(&H44)), F.lblFehleranz.Text)
                       Assert.Equal(CStr(Device.Registers(&H47)), F.lblStrom.Text)
                       ' Register 29h holds 524, shown as 52.4. The mean, maximum and minimum come
                       ' from registers 40h, 3Fh and 3Eh divided by 1000.
                       Assert.Equal(CStr(Device.Registers(&H29) / 10), F.lblSpannung.Text)
                       Assert.Equal({CStr(Device.Registers(&H40) / 1000), CStr(Device.Registers(&H3F) / 1000), CStr(Device.Registers(&H3E) / 1000)},
                                    {F.lblVoltMean.Text, F.lblVoltMax.Text, F.lblVoltMin.Text})
                       ' Two registers form a 32-bit value, high word first: 1 × 65536 + 2 =
                       ' 65538, and 0 × 65536 + 777 = 777.
                       Assert.Equal(CStr(Device.Registers(&H50) * 65536 + Device.Registers(&H51)), F.lblTimeRead.Text)
                       Assert.Equal(CStr(Device.Registers(&H52) * 65536 + Device.Registers(&H53)), F.lblCC.Text)
                       Assert.NotEqual("", F.lblPcTime.Text)

                       F.Tab.SelectedTab = F.tabDirect
                       ' Closing the port marks unit 1 as missing, and reopening it does not
                       ' rescan. Monitoring then finds the port open but no unit, which the next
                       ' message shows.
                       F.btnComClose.PerformClick()
                       F.btnComOpen.PerformClick()
                       F.Tab.SelectedTab = F.tabMon
                   End Sub)
        Assert.Equal("No monitoring possible. No CMC connected. " & vbLf, Device.Messages(Sub() F.btn1Lesen.PerformClick()))
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabDirect
                       F.btnComClose.PerformClick()
                       F.Tab.SelectedTab = F.tabMon
                   End Sub)
        ' With the port itself closed, the message differs from the no-unit case by its
        ' exclamation mark.
        Assert.Equal("No Com Connected!" & vbLf, Device.Messages(Sub() F.btn1Lesen.PerformClick()))
    End Sub

    <Fact>
    Public Sub MonitorCyclic_ReadsWithMovingLampUntilStop()
        Dim F As frmStart = Device.NewForm()
        Dim LampAt As Integer
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabMon
                       F.btnZLesen.PerformClick()
                       Assert.Equal("STOP", F.btnZLesen.Text)
                       Assert.True(F.lblLes.Visible)
                       ' The cyclic read runs every 10 s, so the sleep of 11 s below lets at least
                       ' one tick read the cells and move the lamp.
                       Assert.Equal(10000, F.timMonitor.Interval)
                       LampAt = F.picZyklusLes.Left
                   End Sub)
        Thread.Sleep(11000)
        Device.Run(Sub()
                       Assert.NotEqual(LampAt, F.picZyklusLes.Left)
                       ' Cell 0 holds 3000 mV, which Volts shows as "3".
                       Assert.Equal(Volts(Device.CellMillivolts(0)), F.dgrCellVolt.Rows(0).Cells(0).Value)
                       ' A second click on the same button stops the cycle and restores its
                       ' caption.
                       F.btnZLesen.PerformClick()
                       Assert.Equal("Zyklisch Lesen", F.btnZLesen.Text)
                       Assert.False(F.timMonitor.Enabled)
                       Assert.False(F.lblLes.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CellGridTools_FillClearAndFollowLimits()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabMon
                       F.btnTabVoll.PerformClick()
                       ' The test words are the decimal digits of 1000 + 3 i, read as hex millivolts.
                       Dim Cell = F.dgrCellVolt.Rows(1).Cells(2)
                       ' Row 1, column 2 of a 14-column grid is word 16. The expression uses i =
                       ' 17, which gives 1000 + 51 = 1051, read as hex 1051h = 4177 mV, shown as
                       ' "4.18".
                       Dim Word As Integer = Device.Cells + 2
                       Assert.Equal(Volts(Convert.ToInt32(CStr(1000 + 3 * (Word + 1)), 16)), Cell.Value)
                       Assert.Equal(Color.LightGreen, Cell.Style.BackColor)
                       ' 4.18 V lies above an upper limit of 4.05 and turns coral. After the upper
                       ' limit returns to 4.25, a lower limit of 4.2 puts it below and turns it
                       ' wheat.
                       F.udObere.Value = 4.05D
                       Assert.Equal(Color.Coral, Cell.Style.BackColor)
                       F.udObere.Value = 4.25D
                       F.udUntere.Value = 4.2D
                       Assert.Equal(Color.Wheat, Cell.Style.BackColor)
                       F.btnClearCellVolt.PerformClick()
                       ' The limit is changed only after clearing, to show that recolouring leaves
                       ' empty cells white.
                       F.udUntere.Value = 3.2D
                       For Each Row As DataGridViewRow In F.dgrCellVolt.Rows
                           For Each Each_ As DataGridViewCell In Row.Cells
                               Assert.Null(Each_.Value)
                               Assert.Equal(Color.White, Each_.Style.BackColor)
                           Next
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub Relays_SwitchFromLabelsAndSingleInServiceMode()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabDirect
                       Click(F.lblRel1)
                       Assert.Equal(Color.Lime, F.lblRel1.BackColor)
                       Click(F.lblRel1)
                       Assert.Equal(Color.Gray, F.lblRel1.BackColor)

                       F.btnServiceOn.PerformClick()
                       Assert.Equal("Servicemode aus", F.btnServiceOn.Text)
                       Assert.True(F.chkRel4Time.Enabled)
                       F.chkRel4Time.Checked = True
                       F.chkRelais1.Checked = True
                       Assert.Equal(Color.Lime, F.lblRel1.BackColor)
                       F.btnServiceOn.PerformClick()
                       Assert.Equal("Servicemode ein", F.btnServiceOn.Text)
                       Assert.Equal(Color.White, F.btnServiceOn.BackColor)
                       Assert.False(F.chkRelais1.Enabled)
                       ' Read back: relays 1 and 4 (status 11h) on, 2 and 3 off.
                       Assert.Equal({Color.Lime, Color.Gray, Color.Gray, Color.Lime}, {F.lblRel1.BackColor, F.lblRel2.BackColor, F.lblRel3.BackColor, F.lblRel4.BackColor})
                       Assert.Equal(Color.Lime, F.picR1.BackColor)
                       Click(F.lblRel2)
                       Assert.Equal(Color.Lime, F.lblRel2.BackColor)
                       Assert.Equal(&H13, ReadRelaisStatus(1))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Parameters_ReadFromAndWrittenToUnit()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabConfig
                       F.btnParamRead.PerformClick()
                       For r As Integer = 0 To 31
                           ' Rows 0 to 31 mirror registers 0 to 1Fh. Registers 12h and 13h come
                           ' from Device's table, and the others from the filler 10 r + 1: row 5,
                           ' for example, reads 51.
                           Assert.Equal(If(Device.Registers.ContainsKey(r), Device.Registers(r), 10 * r + 1), CInt(F.dgvParameter.Rows(r).Cells(1).Value))
                       Next
                       For r As Integer = 0 To 17
                           F.dgvParameter.Rows(r).Cells(1).Value = 7 * r + 2
                       Next
                       F.btnPaamWrite.PerformClick()
                       For r As Integer = 0 To 31
                           ' The grid is zeroed so that the next read must bring every value back
                           ' from the unit.
                           F.dgvParameter.Rows(r).Cells(1).Value = 0
                       Next
                       F.btnParamRead.PerformClick()
                       For r As Integer = 0 To 17
                           Assert.Equal(7 * r + 2, CInt(F.dgvParameter.Rows(r).Cells(1).Value))
                       Next
                       ' Row 13h was not changed by the test and still reads back its register
                       ' value, 14.
                       Assert.Equal(Device.Cells, CInt(F.dgvParameter.Rows(&H13).Cells(1).Value))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ParameterFiles_SaveLoadFactoryDataAndBadFiles()
        Dim F As frmStart = Device.NewForm()
        Dim ParFile As String = Path.Combine(Device.Folder, "test.PAR")
        Dim Empty As String = Path.Combine(Device.Folder, "empty.PAR")
        Dim Bad As String = Path.Combine(Device.Folder, "bad.PAR")
        File.WriteAllText(Empty, "")
        File.WriteAllText(Bad, "Name ohne Wert" & vbCrLf)
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabConfig
                       F.dgvParameter.Rows(0).Cells(1).Value = "4711"
                   End Sub)
        ' Rows 24 to 32 have no value yet, which the save reports for each.
        Assert.StartsWith("Wert 24 ist leer. Bitte kontrollieren" & vbLf, Device.Messages(Sub() CallPrivate(F, "ParamFileSave", ParFile)))
        Dim Saved() As String = File.ReadAllLines(ParFile)
        Assert.Equal(23, Saved.Length)
        Assert.Equal("Messumformer-Offset;4711;5000 [mV]", Saved(0))
        Device.Run(Sub()
                       F.dgvParameter.Rows(0).Cells(1).Value = "1"
                       ' Row 0 is changed before loading, so the load must restore 4711. Loading
                       ' replaces values without adding rows.
                       CallPrivate(F, "ParamFileRead", ParFile)
                       Assert.Equal("4711", F.dgvParameter.Rows(0).Cells(1).Value)
                       Assert.Equal(32, F.dgvParameter.RowCount)
                   End Sub)

        ' The relative name WERKSDATEN.INI below resolves against the current directory, which the
        ' log test moves to its own folder, so it is reset to the test binaries' folder first.
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        ' Answering Yes to the confirmation lets the factory data overwrite the grid.
        Assert.Equal("Daten gesichert? Wirklich alle Werte überschreiben? " & vbLf, Device.Messages(Sub() F.btnWerkseinstellung.PerformClick(), DialogResult.Yes))
        Dim Factory() As String = File.ReadAllLines("WERKSDATEN.INI")
        Device.Run(Sub()
                       For r As Integer = 0 To Factory.Length - 1
                           Dim Row = F.dgvParameter.Rows(r)
                           ' Each factory line must equal the row's three columns joined by
                           ' semicolons.
                           Assert.Equal(Factory(r), Row.Cells(0).Value & ";" & Row.Cells(1).Value & ";" & Row.Cells(2).Value)
                       Next
                   End Sub)

        ' An empty file and a line without semicolon-separated fields each end in a message box,
        ' which Messages closes.
        Assert.Equal("Datei ist leer" & vbLf, Device.Messages(Sub() CallPrivate(F, "ParamFileRead", Empty)))
        Assert.StartsWith("Error reading file.", Device.Messages(Sub() CallPrivate(F, "ParamFileRead", Bad)))
    End Sub

    <Fact>
    Public Sub ConfigurationBox_TestModeResizesGridAndTotals()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Tab.SelectedTab = F.tabMon
                       ' The button switches the count boxes to test input: editable, with a white
                       ' background.
                       F.btnEingabeConfig.PerformClick()
                       Assert.Equal("Daten aus der Anlage", F.btnEingabeConfig.Text)
                       Assert.False(F.txtAnzZellen.ReadOnly)
                       Assert.Equal(Color.White, F.txtAnzModule.BackColor)
                       F.txtAnzZellen.Text = "10"
                       F.txtAnzModule.Text = "3"
                       Assert.Equal(10, F.dgrCellVolt.ColumnCount)
                       Assert.Equal(3, F.dgrCellVolt.RowCount)
                       ' With 10 cells and 3 modules, the total is 120 in series. Switching to
                       ' parallel drops the module factor and gives 40.
                       Assert.Equal("120", F.txtSpannungGesamt.Text)
                       F.rbParallel.Checked = True
                       Assert.Equal("40", F.txtSpannungGesamt.Text)
                       F.btnEingabeConfig.PerformClick()
                       Assert.Equal("Daten ändern nur zum Test", F.btnEingabeConfig.Text)
                       Assert.True(F.txtAnzModule.ReadOnly)
                       Assert.Equal(Color.MistyRose, F.txtAnzZellen.BackColor)
                       ' Leaving test mode reloads the counts from parameter rows 11 and 18 and
                       ' locks the boxes in misty rose.
                       Assert.Equal(CStr(F.dgvParameter.Rows(11).Cells(1).Value), F.txtAnzZellen.Text)
                       Assert.Equal(CStr(F.dgvParameter.Rows(18).Cells(1).Value), F.txtAnzModule.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LogBook_WritesLinePerTickAfterOkOnly()
        Dim F As frmStart = Device.NewForm()
        Dim LogFolder As String = Path.Combine(Device.Folder, "log")
        Directory.CreateDirectory(LogFolder)
        ' The log file is expected in the current directory, so the directory is pointed at an
        ' empty folder of its own.
        Directory.SetCurrentDirectory(LogFolder)
        ' Cancelling the folder prompt must leave logging off, and a monitor read must then write
        ' no file.
        Assert.StartsWith("Logging file *.log in directory:", Device.Messages(Sub() F.btnLog.PerformClick(), DialogResult.Cancel))
        Device.Run(Sub()
                       Assert.True(F.btnLog.Enabled)
                       Assert.False(F.timLogbuch.Enabled)
                       F.Tab.SelectedTab = F.tabMon
                       F.btn1Lesen.PerformClick()
                   End Sub)
        Assert.Empty(Directory.GetFiles(LogFolder))
        ' The start time is taken just before logging starts, because the file name is that
        ' minute, as in 2024_05_01_13_07.LOG.
        Dim Opened As Date = Now
        Device.Messages(Sub() F.btnLog.PerformClick())
        ' The sleep is long enough for the log timer to write exactly one line, as asserted below.
        ' Closing the window ends logging before the file is read.
        Thread.Sleep(10800)
        Device.Run(Sub() F.Close())
        Dim Files() As String = Directory.GetFiles(LogFolder)
        Assert.Equal(Format(Opened, "yyyy_MM_dd_HH_mm") & ".LOG", Path.GetFileName(Assert.Single(Files)))
        Dim Fields() As String = Assert.Single(File.ReadAllLines(Files(0))).Split(";"c)
        ' Field 2 carries a leading space. Fields from index 5 on hold maximum, minimum and mean
        ' cell volts, unit voltage, current and register 53h, in that order.
        Assert.Equal({"Volt", " " & Device.Registers(&H44)}, {Fields(1), Fields(2)})
        Assert.Equal({CStr(Device.Registers(&H3F) / 1000), CStr(Device.Registers(&H3E) / 1000), CStr(Device.Registers(&H40) / 1000),
                      CStr(Device.Registers(&H29) / 10), CStr(Device.Registers(&H47)), CStr(Device.Registers(&H53))}, Fields.Skip(5).ToArray())

        ' Past midnight the first tick starts a new file, and the next tick adds to it.
        F = Device.NewForm()
        Device.Messages(Sub() F.btnLog.PerformClick())
        ' 86399 is the last second of a day, 24 × 3600 − 1, so the next tick sees the day roll
        ' over.
        Device.Run(Sub() GetType(frmStart).GetField("ActualSeconds", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(F, 86399))
        ' The tick handler is called directly with sender and arguments, rather than waiting for
        ' the timer.
        Device.Run(Sub() CallPrivate(F, "timLogbuch_Tick", F, EventArgs.Empty))
        Thread.Sleep(1500)
        Device.Run(Sub() CallPrivate(F, "timLogbuch_Tick", F, EventArgs.Empty))
        Device.Run(Sub() F.Close())
        ' File names are zero-padded timestamps, so the largest name is the newest file.
        Assert.Equal(2, File.ReadAllLines(Directory.GetFiles(LogFolder).Max()).Length)
    End Sub

    <Fact>
    Public Sub InfoWindow_ShowsVersion()
        ' Form() reuses the current window, or loads one if none is shown, without resetting the
        ' saved port.
        Dim F As frmStart = Device.Form()
        Device.Run(Sub()
                       F.btnInfo.PerformClick()
                       Dim Version As Version = GetType(frmStart).Assembly.GetName().Version
                       Assert.True(Program.Forms.frmInfo.Visible)
                       ' The info window shows the same version text as the main title: minor
                       ' version padded to two digits.
                       Assert.Equal(String.Format(" Version {0}.{1:00}", Version.Major, Version.Minor), Program.Forms.frmInfo.lblVersion.Text)
                       Program.Forms.frmInfo.btnOK.PerformClick()
                       Assert.False(Program.Forms.frmInfo.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AsciiTool_ShowsCodesOfTypedCharacters()
        Dim F As frmStart = Device.Form()
        ' The click goes through Messages so that any message box the button shows is closed
        ' instead of blocking the UI thread.
        Device.Messages(Sub() F.btnAscii.PerformClick())
        Device.Run(Sub()
                       Program.Forms.frmAscii.txtEingabe.Text = "A0"
                       ' Each typed character gives one line: the character, its decimal code and
                       ' its hex code, separated by tabs.
                       Assert.Equal("A" & vbTab & "65" & vbTab & "41" & vbCrLf & "0" & vbTab & "48" & vbTab & "30" & vbCrLf, Program.Forms.frmAscii.txtAusgabe.Text)
                       Program.Forms.frmAscii.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub Exit_ClosesPortAndSavesBoundsAndPort()
        Dim F As frmStart = Device.NewForm()
        Device.Run(Sub()
                       F.Size = New Size(1000, 760)
                       F.Location = New Point(20, 30)
                       ' After the exit button, the form is disposed, so the next Device.Form call
                       ' loads a new default instance.
                       F.btnEnde.PerformClick()
                       Assert.False(F.Comm1.IsOpen)
                       Assert.True(F.IsDisposed)
                   End Sub)
        ' Exit writes the window bounds and the port name to the same settings section that the
        ' start test and NewForm use.
        Assert.Equal({"20", "30", "1000", "760", Device.Port}, {"Left", "Top", "Width", "Height", "Portname"}.Select(Function(Key) GetSetting("BatteryMonitor", "Startup", Key)).ToArray())
    End Sub
End Class
