' Implements the main form's serial-port handling and its Modbus-style request/response traffic
' with up to four battery monitoring units (CMC 1–4). On load, the form restores its geometry and
' the saved port name, opens the port, builds the grids and polls addresses 1–4 in ShowStartUp.
' Requests are hex strings: either assembled from lblHeader (slave, function, start register,
' count), lblBytes and lblDaten, or written as literals, and then sent through MB_WriteRTU or
' MB_SchreibLes. Replies come back as hex text, through MB_DataRec or in lblReceive_Direct, and
' are sliced by character position. Every exchange first needs Comm1 open, which is tracked by the
' shared flag comOpen.
Option Explicit On
Imports System.Math
Imports System.IO.Ports 'Damit kann SerialPort ohne NameSpace verwendet werden

Partial Public Class frmStart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the port only when comOpen says it was opened, so closing the form after a failed
    ''' open does not touch the port.
    ''' </summary>
    Private Sub frmStart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cleanup
        If comOpen Then
            Comm1.DiscardInBuffer()
            Comm1.Close()
        End If

        comOpen = False
        LogFileClose()

        ' Window bounds are stored only in the Normal state, so minimized or maximized bounds
        ' never become the restored size; the port name is saved under the same condition.
        If Me.WindowState = FormWindowState.Normal Then
            SaveSetting("BatteryMonitor", "Startup", "Left", CStr(Me.Left))
            SaveSetting("BatteryMonitor", "Startup", "Top", CStr(Me.Top))
            SaveSetting("BatteryMonitor", "Startup", "Width", CStr(Me.Width))
            SaveSetting("BatteryMonitor", "Startup", "Height", CStr(Me.Height))
            SaveSetting("BatteryMonitor", "Startup", "Portname", Comm1.PortName)
        End If
    End Sub
    ''' <summary>
    ''' The call order matters: the port list must be filled before the saved port name overrides
    ''' it, and the port must be open before ShowStartUp polls the units.
    ''' </summary>
    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Appends the assembly version with a two-digit minor part, so version 1.5 shows as "
        ' Version 1.05".
        Me.Text = Me.Text & String.Format(" Version {0}.{1:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)

        Dim filename As String
        ' Restore the window state

        Me.Left = GetSetting("BatteryMonitor", "Startup", "Left", "0")
        ' GetSetting returns strings that are converted implicitly to the integer properties; on
        ' first run the defaults put the form at 0,0 with size 1092 x 785.
        Me.Top = GetSetting("BatteryMonitor", "Startup", "Top", "0")
        Me.Width = GetSetting("BatteryMonitor", "Startup", "Width", "1092")
        Me.Height = GetSetting("BatteryMonitor", "Startup", "Height", "785")

        Me.Show()
        Me.Refresh()

        btnInfo.ToolTipText = "Kurze Info über Battery-Monitor"
        btnAscii.ToolTipText = "Nützliche Funktion für Ermittlung der ASCII-Zahlen und deren Werte"
        btnLog.ToolTipText = "Aufzeichnung in ein Logbuch starten und stoppen"
        btnStartUp.ToolTipText = "Nochmal alle Geräte abfragen"
        ToolTip1.SetToolTip(btnComClose, "Trennt serielle Com-Schnittstelle. Dann erst neue Schnittstele wählen und öffnen")
        ToolTip1.SetToolTip(btnComOpen, "Die unter Port gewählte serielle Com-Schnittstelle öffnen")
        ToolTip1.SetToolTip(btnNewPort, "Sucht alle vorhandenen seriellen Com-Schnittstelle. Port aufblättern und alle Schnittstellen anzeigen")

        ' Fills cboComPort with the found ports and selects the first one, which is overwritten
        ' with the saved port name two lines later.
        btnNewPort_Click(sender, e) 'Suche und gefundene Schnittstellen anzeigen
        filename = GetSetting("BatteryMonitor", "Startup", "Startfile", "WERKSDATEN.INI")

        ' Setting the index raises cboFunc_SelectedIndexChanged, which writes the function code
        ' into lblHeader.
        cboFunc.SelectedIndex = 0 'muss von Hand aktiviert werden. Prozedur wird dann aufgerufen
        Comm1.PortName = GetSetting("BatteryMonitor", "Startup", "Portname", "Com1")
        cboComPort.Text = Comm1.PortName
        ' btnComOpen_Click takes the port name from cboComPort.Text, so that text must already
        ' hold the saved name.
        btnComOpen_Click(sender, e) ' Startdaten übertragen
        BuildGridDataSend()
        BuildGridDataRec(12, 8)
        BuildGridParameter(32)
        BuildGridCellVolt()
        ' Runs before ShowStartUp, so the totals use the cell and module counts that are in the
        ' text boxes at this point, not the ones read from the units.
        RefreshMonitorLabels()

        ShowStartUp()

        Comm1.Parity = IO.Ports.Parity.None
    End Sub
    Private Sub frmStart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Beobachtung Form-Dimension
        txtTermRec.Height = (Me.Height - 774)
        txtTermSend.Height = txtTermRec.Height
        ' The send and receive terminals split the width side by side; at a width of 1092 each is
        ' 541 wide, and the receive box starts at x = 541.
        txtTermSend.Width = Me.Width / 2 - 5
        txtTermRec.Left = txtTermSend.Width
        txtTermRec.Width = txtTermSend.Width

        Tab.Width = Me.Width - 35
        pnlMonitor.Width = Me.Width - 70
        dgrCellVolt.Width = pnlMonitor.Width - 20
    End Sub
    ''' <summary>
    ''' Polls slave addresses 1 to 4 and, for each one that answers, shows its version, cell count
    ''' and module count, colors its indicator, and updates txtAnzZellen and txtAnzModule.
    ''' </summary>
    Private Sub ShowStartUp()
        'Zeigt beim Start nach Überprüfung der Hardware setting-Zustand an
        'Informationen aus Bausteinen Quelltext und Lockbuch

        txtStartup.Text = ""
        ' With no open port, all unit indicators are cleared and no unit is polled.
        If Comm1.IsOpen Then
            txtStartup.Text = Format(Comm1.PortName, "") & " connected" & vbCrLf
        Else
            txtStartup.Text = "NO COM CONNECTED"
            ClearAllBMSind()
            Exit Sub
        End If

        Dim Check, NumberOfModules, NumberOfCells As Integer
        Dim myCmd, myAnz, Anzahl As String
        Dim BinString, slaveStr, slaveHex As String

        ' Defaults for the counts; a unit that answers overrides them below.
        txtAnzZellen.Text = "12"
        txtAnzModule.Text = "1"
        ' Each request is the two-hex-digit slave address followed by a fixed function, register
        ' and count; for slave 2 the version request becomes "02" & "04002D0002".
        For slavenumber = 1 To 4
            myCmd = "04002D0002" 'Version
            slaveHex = DezToByte2(slavenumber)
            myCmd = slaveHex & myCmd
            ' A result above zero from MB_Check is treated as the unit being present; otherwise
            ' the unit is reported as not found and gets a gray indicator.
            Check = MB_Check(myCmd)

            If Check > 0 Then
                slaveStr = "CMC " & Format(slavenumber, "") & " found. Version: "
                MB_SchreibLes(myCmd)
                ' The reply in lblReceive_Direct is hex text: characters 1–2 are the address, 3–4
                ' the function, 5–6 the byte count, 7–10 the first register and 11–14 the second,
                ' so both version words are taken from those spans.
                slaveStr &= Mid(lblReceive_Direct.Text, 7, 4)
                slaveStr &= "." & Mid(lblReceive_Direct.Text, 11, 4)
                txtStartup.Text &= slaveStr & vbCrLf
                txtStartup.Refresh()

                myCmd = "0400120002" 'Anzahl Cel
                myCmd = slaveHex & myCmd
                MB_SchreibLes(myCmd)
                myAnz = lblReceive_Direct.Text
                Anzahl = "Anzahl Slaves = " & Mid(myAnz, 7, 4)
                ' The second register is the cell count; for a reply "01040400010010…" it is
                ' &H0010 = 16.
                NumberOfCells = Val("&H" & Mid(myAnz, 11, 4))

                myAnz = "Anzahl Zellen = " & Format(NumberOfCells, "")
                ' A zero count leaves the previous value in place, so the text box keeps either
                ' the default of 12 or the count from an earlier unit; each later unit that
                ' answers with a nonzero value overwrites it.
                If NumberOfCells > 0 Then txtAnzZellen.Text = Format(NumberOfCells, "")
                txtStartup.Text = txtStartup.Text & Anzahl & vbCrLf
                txtStartup.Text = txtStartup.Text & myAnz & vbCrLf

                myCmd = "0400490001" 'Anzahl Module
                myCmd = slaveHex & myCmd
                MB_SchreibLes(myCmd)
                myAnz = lblReceive_Direct.Text
                NumberOfModules = Val("&H" & Mid(myAnz, 7, 4))
                ' The module register is also shown as a bit string from DezToBin.
                BinString = DezToBin(NumberOfModules)
                txtStartup.Text &= "Anzahl Balancer (graphisch) = " & BinString & vbCrLf

                Select Case slavenumber
                    Case 1
                        indBMS1.BackColor = Color.PaleGreen
                        indBMS1.Text = "CMC 1"
                    Case 2
                        indBMS2.BackColor = Color.PaleGreen
                        indBMS2.Text = "CMC 2"
                    Case 3
                        indBMS3.BackColor = Color.PaleGreen
                        indBMS3.Text = "CMC 3"
                    Case 4
                        indBMS4.BackColor = Color.PaleGreen
                        indBMS4.Text = "CMC 4"
                End Select

                If NumberOfModules > 0 Then txtAnzModule.Text = Format(NumberOfModules, "")
            Else
                slaveStr = "CMC " & Format(slavenumber, "") & " not found"
                Select Case slavenumber
                    Case 1
                        indBMS1.BackColor = Color.LightGray
                        indBMS1.Text = "No CMC 1"
                    Case 2
                        indBMS2.BackColor = Color.LightGray
                        indBMS2.Text = "No CMC 2"
                    Case 3
                        indBMS3.BackColor = Color.LightGray
                        indBMS3.Text = "No CMC 3"
                    Case 4
                        indBMS4.BackColor = Color.LightGray
                        indBMS4.Text = "No CMC 4"
                End Select
                txtStartup.Text &= slaveStr & vbCrLf
            End If  'check
            tblSlaves.Refresh()
        Next 'Schleife für 4 Slaves

        StatusLabel1.Text = "Start up finished"

    End Sub
    ''' <summary>
    ''' Waits a fixed half second and then drains the receive buffer; it returns the raw bytes and
    ''' shows them as hex in lblReceive_Direct and the receive terminal.
    ''' </summary>
    Public Function ReceiveBytes()

        System.Threading.Thread.Sleep(500) 'wait 0,5 Sekunden, dann sind alle Daten angekommen

        Dim i As Integer
        Dim HStr, DatenStr As String
        ' A VB array declared with upper bound BytesToRead has BytesToRead + 1 elements, so the
        ' last one stays zero when no further byte arrives.
        Dim AlleEmpfangenenZeichen(Comm1.BytesToRead) As Byte 'Empfangszeichen Feld
        Dim Empfangszeichen As Byte

        DatenStr = "" : lblReceive_Direct.Text = ""
        i = 0

        Do While Comm1.BytesToRead > 0
            Empfangszeichen = Comm1.ReadByte 'Empfangszeichen als Byte in Feld
            AlleEmpfangenenZeichen(i) = Empfangszeichen 'Array der empfangenen Zeichen
            HStr = Hex(Empfangszeichen)
            ' Pads each byte to two hex digits, so 10 becomes "0A" and the hex string stays
            ' aligned two characters per byte.
            HStr = Strings.Right("0" & HStr, 2)
            DatenStr = DatenStr & HStr
            i += 1
        Loop
        lblReceive_Direct.Text = DatenStr 'Daten als Hex im Feld angezeigt
        txtTermRec.Text &= DatenStr & vbCrLf
        ReceiveBytes = AlleEmpfangenenZeichen   'Alle empfangenen Zeichen als Array übergeben
    End Function
    Private Sub btnNewPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewPort.Click
        Dim Ports() As String
        ' On an empty list, only the status text changes and the earlier combo contents stay in
        ' place.
        Ports = SerialPort.GetPortNames()
        picOpen.BackColor = Color.Gray

        If Ports.Length > 0 Then 'Wenn keine Schnittstellen gefunden werden oder wird Array immer gefüllt?
            cboComPort.Text = Ports(0)
            StatusLabel1.Text = ""
            StatusLabel1.Text = "Com-interface found"
        Else
            StatusLabel1.Text = "No Com-interface found"
            Exit Sub
        End If
        cboComPort.Items.Clear()
        cboComPort.Items.AddRange(Ports)
        cboComPort.Text = Ports(0)
        ' Resets the line settings in the combo boxes to 19200 baud and 8 data bits; the
        ' handshake, stop-bit and parity entries are chosen by their index in the combo lists.
        cboBaudRate.Text = "19200"
        cboHandshake.SelectedIndex = 0
        cboDataBits.Text = "8"
        cboStopBits.SelectedIndex = 1
        cboParity.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' Also re-enables every setting control that btnComOpen_Click disabled, so a different port
    ''' can be chosen.
    ''' </summary>
    Private Sub btnComClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComClose.Click
        If comOpen Then
            Comm1.DiscardInBuffer()
            Comm1.Close()
        End If
        comOpen = False
        picOpen.BackColor = Color.Red
        cboComPort.Enabled = True
        cboBaudRate.Enabled = True
        cboDataBits.Enabled = True
        cboStopBits.Enabled = True
        cboParity.Enabled = True
        cboHandshake.Enabled = True
        btnComOpen.Enabled = True
        btnNewPort.Enabled = True
        ClearAllBMSind()
    End Sub
    Private Sub btnComOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComOpen.Click
        'Öffnen des SerialPorts
        Try
            With Comm1
                ' SerialPort puts this byte in place of any received byte that has a parity error.
                ' Mono does not implement this setter, so it is set on the .NET Framework only.
                If Type.GetType("Mono.Runtime") Is Nothing Then .ParityReplace = &H3B
                ' Only the port name comes from the combo boxes; parity, data bits, stop bits and
                ' handshake are fixed in the lines below.
                .PortName = cboComPort.Text
                ' these are the defaults found in .net 3.5 but not in 2.0
                .Parity = IO.Ports.Parity.None
                .DataBits = 8
                .StopBits = IO.Ports.StopBits.One
                .Handshake = IO.Ports.Handshake.None
            End With
            Comm1.Open()
            ' comOpen follows the port's real state, and any exception leaves it False, so the
            ' controls stay enabled for another attempt.
            comOpen = Comm1.IsOpen
        Catch ex As Exception
            comOpen = False
            MsgBox("Error Com Open: " & ex.Message)
            picOpen.BackColor = Color.Red
        End Try
        ' The setting controls stay locked while the port is open, so they can only be changed
        ' after btnComClose_Click.
        If comOpen Then
            picOpen.BackColor = Color.LightGreen
            cboComPort.Enabled = False
            cboBaudRate.Enabled = False
            cboDataBits.Enabled = False
            cboStopBits.Enabled = False
            cboParity.Enabled = False
            cboHandshake.Enabled = False
            btnComOpen.Enabled = False
            btnNewPort.Enabled = False
            Refresh()
        End If
    End Sub
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Builds the data part of a function-16 request from row 0 of dgvDataSend: each column gives
    ''' four hex digits and a space, and zero or empty cells give "0000 ".
    ''' </summary>
    Private Function SampleDataHex() As String
        Dim strByte, strWord As String
        Dim i As Integer
        strWord = ""
        For i = 1 To dgvDataSend.ColumnCount
            strByte = "0000"
            If dgvDataSend.Rows(0).Cells(i - 1).Value > 0 Then
                strByte = dgvDataSend.Rows(0).Cells(i - 1).Value
                strByte = DezToByte4(strByte)
                ' Keeps exactly four characters whatever length DezToByte4 returns, so each value
                ' takes one 16-bit word in the telegram.
                strByte = Strings.Right("0000" & strByte, 4)
            End If
            strWord &= strByte & " "
        Next
        SampleDataHex = strWord
    End Function
    ''' <summary>
    ''' The header text is laid out as address (chars 1–2), function (4–5), start register (7–10)
    ''' and count (12–15), each followed by a space.
    ''' </summary>
    Private Sub cboFunc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFunc.SelectedIndexChanged
        'Befehl Verzweigen
        'Ändern des Funktionscodes im Header. Der Rest bleibt erhalten
        Dim strByte, newByte As String
        Dim value As Integer
        ' Val reads the leading number of the combo text, so an entry starting with "16" gives 16,
        ' which becomes "10 " in characters 4–6.
        value = Val(cboFunc.Text)
        newByte = DezToByte2(value) & " "
        strByte = lblHeader.Text
        If Len(strByte) > 4 Then
            Mid(strByte, 4, 3) = newByte
            lblHeader.Text = strByte
            ' Only function 16 carries a data block, so only then is the data grid shown and
            ' lblDaten filled.
            If Val(cboFunc.Text) = 16 Then
                dgvDataSend.Visible = True
                BuildGridDataSend()
                lblDaten.Text = SampleDataHex()
                dgvDataSend.Focus()
            Else
                dgvDataSend.Visible = False
                lblDaten.Text = ""
            End If
        End If
    End Sub
    Private Sub cmdClearTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtTermSend.Text = ""
        txtTermRec.Text = ""
    End Sub
    Private Sub dgvDataSend_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvDataSend.CellBeginEdit
        'anschließend dgvDataSend_SelectionChanged
        dgvDataSend_SelectionChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Recomputes the data string and shows a CRC over the header and data with spaces removed, so
    ''' txtCRC follows each edit of the send grid.
    ''' </summary>
    Private Sub dgvDataSend_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDataSend.SelectionChanged
        Dim mystr, pars, crc As String
        pars = SampleDataHex()
        lblDaten.Text = pars
        mystr = lblHeader.Text & pars 'aus Header und kompletten Parametern string machen
        mystr = ClearSpace(mystr)
        crc = CalcCRC(mystr)    'Berechnung CRC mit Übergabe des ganzen Strings
        txtCRC.Text = crc       'Textbox neu angelegt
    End Sub
    ''' <summary>
    ''' Sends the request assembled from the header, and for function 16 also the byte count and
    ''' data, then checks the reply's CRC and spreads its registers over dgvDataRec as hex and
    ''' dgvDataDezimal as decimal.
    ''' </summary>
    Private Sub cmdWriteRTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWriteRTU.Click
        'Schreibe Datasend mit Quotient an serielle Schnittstelle im Modbus rtu
        Dim ErrFunc, ByteMenge As Integer
        Dim CRCoriginal, CRCrechnen, myString, mystr, StrLength As String
        Dim Dataset() As Byte
        Dim strout As String
        Dim strByte As String
        Dim i As Integer
        Dim ZeilenAnzahl, j, k, Spalte, AnzahlReadBytes, AnzahlReadWords As Integer

        If comOpen = False Then
            MsgBox("No Com Connected", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Returns without sending when CheckSlaveExist returns False.
        If Not CheckSlaveExist() Then Exit Sub

        If Val(cboFunc.Text) = 16 Then
            strByte = lblBytes.Text
        Else
            strByte = ""
        End If
        mystr = lblHeader.Text & strByte & lblDaten.Text
        myString = ClearSpace(mystr)
        MB_WriteRTU(myString)   'ruckgabestring = empfangener Strings

        mystr = MB_DataRec(ErrFunc, ByteMenge)
        ' A reply shorter than 8 hex characters ends the method without any message or grid
        ' change.
        If Len(mystr) < 8 Then 'Mindestlänge OK?
            Exit Sub
        End If

        CRCoriginal = Strings.Right(mystr, 4) 'letzte 4 Stellen für CRC
        mystr = Strings.Left(mystr, Len(mystr) - 4) 'ohne CRC

        StrLength = Len(mystr)
        ' The reply without CRC is converted pair by pair into bytes; "0104020001" gives 5 bytes,
        ' and the CRC is computed over exactly those bytes, leaving the extra array element
        ' unused.
        ReDim Dataset(StrLength / 2)

        For i = 0 To StrLength / 2 - 1 'Anzahl Bytes muss gerade sein
            Dataset(i) = "&H" & Mid(mystr, i * 2 + 1, 2)
        Next

        CRCrechnen = CRC(Dataset, StrLength / 2) 'Übergabe aller Bytes ohne CRC
        ' A CRC mismatch sets ErrFunc to 2 but does not stop the processing; the grids are still
        ' filled and the error is reported at the end.
        If CRCoriginal <> CRCrechnen Then
            ErrFunc = 2
        End If

        txtRecDataCRC0.Text = Strings.Left(CRCoriginal, 2)
        txtRecDataCRC1.Text = Strings.Right(CRCoriginal, 2)
        txtRecDataCRC2.Text = Strings.Left(CRCrechnen, 2)
        txtRecDataCRC3.Text = Strings.Right(CRCrechnen, 2)

        lblDataRec0.Text = Mid(mystr, 1, 2)
        lblDataRec1.Text = Mid(mystr, 3, 2)
        lblDataRec2.Text = Mid(mystr, 5, 2)

        ' The third reply byte is the data byte count; 48 bytes give 24 words, 12 columns and 2
        ' rows.
        AnzahlReadBytes = Val("&H" & lblDataRec2.Text)
        AnzahlReadWords = AnzahlReadBytes / 2

        ZeilenAnzahl = Int(AnzahlReadBytes / 24) 'Gelesene Anzahl Bytes / 24 Bytes pro Zeile
        mystr = Strings.Right(mystr, Len(mystr) - 6) 'ohne Header (4)+ Len
        If AnzahlReadBytes Mod 24 > 0 Then ZeilenAnzahl += 1
        ' At most 12 values go in one row; fewer words give one shorter row, so 3 words give a 1 x
        ' 3 grid.
        If AnzahlReadWords < 12 Then
            j = AnzahlReadWords 'Anzahl der empfangenen Werte
        Else
            j = 12 'max. 12
        End If
        ' The guard ensures at least one column, because the loop below runs its body at least
        ' once.
        If j = 0 Then
            MsgBox("Empfangene Datenspalten = 0")
            Exit Sub
        End If
        BuildGridDataRec(j, ZeilenAnzahl) 'ZeilenAnzahl x j (Spaltenanzahl)
        Spalte = 0 'k = Zeile
        k = 0
        i = 0
        Do
            ' Word number i goes to row i \ j and column i Mod j; its four hex characters start at
            ' offset k*j*4 + 4*Spalte + 1, so with j = 12 word 13 is row 1, column 1, at offset
            ' 53.
            dgvDataRec.Rows(k).Cells(Spalte).Value = Mid(mystr, k * j * 4 + 4 * Spalte + 1, 4)
            dgvDataDezimal.Rows(k).Cells(Spalte).Value = Val("&H" & Mid(mystr, k * j * 4 + 4 * Spalte + 1, 4))
            Spalte += 1
            i += 1
            If Spalte > j - 1 Then
                k += 1
                Spalte = 0
            End If
        Loop While i < AnzahlReadWords

        strout = "Fehler"
        ' ErrFunc 1 comes from MB_DataRec and is shown as a timeout; 2 is the CRC mismatch found
        ' above.
        If ErrFunc = 1 Then strout = "Timeout"
        If ErrFunc = 2 Then strout = "Checksum falsch"
        If ErrFunc > 0 Then
            MsgBox(strout, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehlermeldung")
        End If
    End Sub
    ''' <summary>
    ''' Each tick repeats the manual send, including its message boxes.
    ''' </summary>
    Private Sub TimerZyklus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerZyklus.Tick
        cmdWriteRTU_Click(sender, e)
    End Sub
    Private Sub btnTimerOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimerOn.Click
        ' The up-down value is in seconds; 2.5 gives a 2500 ms interval.
        TimerZyklus.Interval = CInt(udZyklus.Value * 1000)
        TimerZyklus.Enabled = True
    End Sub
    Private Sub btnTimerOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimerOff.Click
        TimerZyklus.Enabled = False
    End Sub
    Private Sub udZyklus_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udZyklus.ValueChanged
        TimerZyklus.Interval = CInt(udZyklus.Value * 1000)
    End Sub
    ''' <summary>
    ''' Computes the total voltage shown from the cell and module counts at 4 per cell; 12 cells and
    ''' 2 modules give 48 in parallel and 96 in series.
    ''' </summary>
    Public Sub RefreshMonitorLabels()
        'Labels und Anzeigen neu scalieren
        Dim i, j As Integer
        j = Val(txtAnzZellen.Text)  'Anzahl Zellen. Es gibt max. 32
        i = Val(txtAnzModule.Text)  'Anzahl Module

        If rbParallel.Checked Then
            txtSpannungGesamt.Text = Format(j * 4, "")
        Else 'Serie
            txtSpannungGesamt.Text = Format((j * i * 4), "")
        End If
    End Sub
    Private Sub rbSeriell_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSeriell.CheckedChanged
        RefreshMonitorLabels()
    End Sub

    Private Sub rbParallel_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbParallel.CheckedChanged

    End Sub
    ''' <summary>
    ''' Calling the value handler on each key release keeps the header address in step with the
    ''' typed digits.
    ''' </summary>
    Private Sub ntxtAdr_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ntxtAdr.KeyUp
        ntxtAdr_ValueChanged(sender, e)
    End Sub
    Private Sub ntxtAdr_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ntxtAdr.ValueChanged
        'Nummer des Slaves ändern
        Dim strByte, newByte As String
        Dim wert As Integer
        wert = CInt(ntxtAdr.Value)
        newByte = DezToByte2(wert)
        newByte &= " "
        strByte = lblHeader.Text
        ' Overwrites characters 1–3 with the two-hex-digit address and a space, so address 17
        ' makes the header start with "11 ".
        Mid(strByte, 1, 3) = newByte
        lblHeader.Text = strByte
    End Sub
    Private Sub ntxtStart_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ntxtStart.KeyUp
        ntxtStart_ValueChanged(sender, e)
    End Sub
    Private Sub ntxtStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ntxtStart.ValueChanged
        'Parameter Nummer ändern
        Dim strByte, newByte As String
        Dim wert As Integer
        wert = CInt(ntxtStart.Value)
        newByte = DezToByte4(wert)
        newByte &= " "
        strByte = lblHeader.Text
        ' Overwrites characters 7–11 with the four-hex-digit start register and a space.
        Mid(strByte, 7, 5) = newByte
        lblHeader.Text = strByte
    End Sub
    Private Sub ntxtAnzahl_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ntxtAnzahl.KeyUp
        ntxtAnzahl_ValueChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Rebuilds the send grid before updating the header, so the sample data for function 16 is
    ''' taken from the rebuilt grid.
    ''' </summary>
    Private Sub ntxtAnzahl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ntxtAnzahl.ValueChanged
        'Längenangabe gültig für alles. Andere Funktioncodes kennen die Längenangabe nicht
        Dim strByte, newByte As String
        Dim wert As Integer
        BuildGridDataSend()

        wert = CInt(ntxtAnzahl.Value)
        newByte = DezToByte4(wert)
        newByte &= " "
        strByte = lblHeader.Text
        ' Only four characters are replaced, so the count's hex digits land in characters 12–15
        ' and the trailing space of newByte is dropped.
        Mid(strByte, 12, 4) = newByte
        lblHeader.Text = strByte
        If Val(cboFunc.Text) = 16 Then lblDaten.Text = SampleDataHex()
    End Sub
    ''' <summary>
    ''' Reads as many registers as dgvParameter has rows from slave 1, starting at register 0, and
    ''' writes the decimal values into the grid's second column.
    ''' </summary>
    Private Sub btnParamRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParamRead.Click
        Dim data, mData, SendStr As String
        Dim Anzahl As Integer
        Dim i, j As Integer
        Dim ParamStr As String

        SendStr = "0104000000"
        Anzahl = dgvParameter.RowCount 'gefundene Anzahl von Modulen
        mData = ""

        If Comm1.IsOpen = False Then
            MessageBox.Show("No Com Connected!")
            Exit Sub
        End If

        If Not CheckSlaveExist() Then Exit Sub

        ' Hex adds no padding, so 32 rows give "20" and the request "010400000020"; a row count
        ' below 16 would give a single hex digit.
        SendStr = SendStr & Hex(Anzahl)
        MB_WriteRTU(SendStr)    '4= Empfangs-String
        ' i and j serve as error and length outputs here and are reused as counters below.
        mData = MB_DataRec(i, j)
        If mData = "" Then Exit Sub
        txtTermRec.Text &= mData & vbCrLf

        ' The four-character CRC and the six-character address, function and byte-count prefix are
        ' removed, so each remaining four characters is one register.
        data = Strings.Left(mData, Len(mData) - 4)
        ParamStr = "&H" & Mid(mData, 5, 2) 'Anzahl Word-Daten (Byte-Anzahl)
        j = Val(ParamStr) / 2
        data = Microsoft.VisualBasic.Right(data, Len(data) - 6)    'echte Daten ohne ByteAnzahl
        i = Len(data) / 4
        ' A mismatch between the announced and the received word count is only reported; the grid
        ' is filled from the words actually received.
        If j <> i Then
            MsgBox(Str(j) & " Werte empfangen")
        End If
        For j = 0 To i - 1
            ParamStr = "&H" & Mid(data, 1 + 4 * j, 4)
            dgvParameter.Rows(j).Cells(1).Value = Val(ParamStr)
        Next
    End Sub
    ''' <summary>
    ''' Writes all 32 parameter values from the grid's second column to slave 1, starting at
    ''' register 0, as one function-16 request.
    ''' </summary>
    Private Sub btnPaamWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaamWrite.Click
        Dim mstr, SendStr As String
        Dim [sByte] As String
        Dim ErrFunc, ByteMenge As Integer
        Dim ParamStr As String
        Dim ParamValue As Integer
        Dim IndexStr As String
        Dim i As Integer

        SendStr = "0110000000"
        ParamStr = ""
        If Not Comm1.IsOpen Then
            MessageBox.Show("No Com Connected!")
            Exit Sub
        End If
        If Not CheckSlaveExist() Then Exit Sub

        SendStr = SendStr & Hex(32) 'RegisterAnzahl
        'Byteanzahl = 2 x RegisterAnzahl

        i = 0
        ' Reads rows 0 to 31, so dgvParameter must have at least 32 rows, as built in
        ' frmStart_Load.
        Do
            ParamValue = dgvParameter.Rows(i).Cells(1).Value
            IndexStr = DezToByte4(ParamValue)
            ParamStr = ParamStr & IndexStr
            i = i + 1
        Loop While i <= 31
        ' The byte count is half the hex length: 32 words give 128 characters, 64 bytes and "40".
        [sByte] = DezToByte2(Len(ParamStr) / 2)
        SendStr = SendStr & [sByte] & ParamStr
        txtTermSend.Text = txtTermSend.Text & ParamStr & vbCrLf
        MB_WriteRTU(SendStr)
        ' The reply is read but not evaluated.
        mstr = MB_DataRec(ErrFunc, ByteMenge)
    End Sub
    Private Sub btnWerkseinstellung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWerkseinstellung.Click
        Dim Antwort As MsgBoxResult
        Antwort = MsgBox("Daten gesichert? Wirklich alle Werte überschreiben? ", MsgBoxStyle.YesNo)
        If Antwort = MsgBoxResult.Yes Then
            ' The status text shows the file name from the open dialog, but the parameters are
            ' read from the fixed file WERKSDATEN.INI.
            StatusLabel1.Text = "Werksdaten einlesen:  " & ofdParamFile.FileName
            ParamFileRead("WERKSDATEN.INI")
        End If
    End Sub
    ''' <summary>
    ''' Toggles relay 1 as bit 1 of register 002A on slave 1 by read-modify-write: a gray label
    ''' means off, so the bit is set; otherwise it is cleared.
    ''' </summary>
    Private Sub lblRel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRel1.Click
        Dim SendStr As String
        Dim state As Integer

        If lblRel1.BackColor = Color.Gray Then
            SendStr = "0110002A000102" & DezToByte4(ReadRelaisStatus(1) Or 1)
            MB_SchreibLes(SendStr)
        Else
            ' Only this relay's bit changes; the others keep the state read from the unit.
            SendStr = "0110002A000102" & DezToByte4(ReadRelaisStatus(1) And Not 1)
            MB_SchreibLes(SendStr)
        End If
        ' The label color comes from a fresh read after the write, so it shows the state the unit
        ' reports and not the state that was requested.
        state = ReadRelaisStatus(1)
        If (state And 1) = 1 Then
            lblRel1.BackColor = Color.Lime
        Else
            lblRel1.BackColor = Color.Gray
        End If
    End Sub
    ''' <summary>
    ''' Same as relay 1, with bit value 2 in the same register.
    ''' </summary>
    Private Sub lblRel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRel2.Click
        Dim SendStr As String
        Dim state As Integer
        If lblRel2.BackColor = Color.Gray Then
            SendStr = "0110002A000102" & DezToByte4(ReadRelaisStatus(1) Or 2)
            MB_SchreibLes(SendStr)
        Else
            SendStr = "0110002A000102" & DezToByte4(ReadRelaisStatus(1) And Not 2)
            MB_SchreibLes(SendStr)
        End If
        state = ReadRelaisStatus(1)
        If (state And 2) = 2 Then
            lblRel2.BackColor = Color.Lime
        Else
            lblRel2.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Same as relay 1, with bit value 4 in the same register.
    ''' </summary>
    Private Sub lblRel3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRel3.Click
        Dim SendStr As String
        Dim state As Integer
        If lblRel3.BackColor = Color.Gray Then
            SendStr = "0110002A000102" & DezToByte4(ReadRelaisStatus(1) Or 4)
            MB_SchreibLes(SendStr)
        Else
            SendStr = "0110002A000102" & DezToByte4(ReadRelaisStatus(1) And Not 4)
            MB_SchreibLes(SendStr)
        End If
        state = ReadRelaisStatus(1)
        If (state And 4) = 4 Then
            lblRel3.BackColor = Color.Lime
        Else
            lblRel3.BackColor = Color.Gray
        End If
    End Sub
End Class
