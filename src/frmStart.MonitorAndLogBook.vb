' Monitors and logs a battery-management system over the serial link from the main form. Each read
' builds a hex request string, sends it through MB_SchreibLes and then parses lblReceive_Direct,
' so every parse must directly follow its own send. btn1Lesen_Click walks the units listed in
' tblSlaves and fills labels with voltages, relay state, error count and current; timMonitor
' repeats that read. timLogbuch writes those labels as semicolon-separated lines to a .LOG file
' opened by LogFileOpen. Relay check boxes write a changed bit pattern back only while service
' mode is on, which btnServiceOn toggles and marks by its back colour.
Option Explicit On

Partial Public Class frmStart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the relay register and mirrors each bit on a label colour and a check box; the
    ''' argument is not used. Setting Checked raises the CheckedChanged handlers, which send a
    ''' switch command unless btnServiceOn is white, so callers must set that colour before calling
    ''' this.
    ''' </summary>
    Private Sub ShowRelaisStatus(ByVal RelAnzahl As Integer)
        Dim iRec As Integer
        Dim SendTelegr, RecTelegr As String

        SendTelegr = "0028"
        ' The address part "01" is fixed here, unlike btnServiceOn_Click and RelaisSchalten, which
        ' take it from ntxtAdr.
        SendTelegr = "0104" & SendTelegr & "0001"
        MB_SchreibLes(SendTelegr)
        ' The reply is read from lblReceive_Direct after the send, as in every read here; empty
        ' text counts as no answer and leaves the relay displays unchanged.
        RecTelegr = lblReceive_Direct.Text
        If Len(RecTelegr) = 0 Then
            MsgBox("Keine Antwort ...", , "Relaisstatus")
            Exit Sub
        End If

        ' Reply chars 7 to 10 hold the relay register as hex. Bits 1, 2 and 4 are relays 1 to 3,
        ' and the fourth relay is bit &H10, not 8.
        iRec = CInt(Val("&H" & Mid(RecTelegr, 7, 4)))
        ' Example: a register of &H0015 (21) has bits 1, 4 and &H10 set, so relays 1, 3 and 4 show
        ' lime and relay 2 grey.
        If (iRec And 1) = 1 Then
            lblRel1.BackColor = Color.Lime
            chkRelais1.Checked = True
        Else
            lblRel1.BackColor = Color.Gray
            chkRelais1.Checked = False
        End If

        If (iRec And 2) = 2 Then
            lblRel2.BackColor = Color.Lime
            chkRelais2.Checked = True
        Else
            lblRel2.BackColor = Color.Gray
            chkRelais2.Checked = False
        End If

        If (iRec And 4) = 4 Then
            lblRel3.BackColor = Color.Lime
            chkRelais3.Checked = True
        Else
            lblRel3.BackColor = Color.Gray
            chkRelais3.Checked = False
        End If

        If (iRec And &H10) = &H10 Then
            lblRel4.BackColor = Color.Lime
            chkRel4Time.Checked = True
        Else
            lblRel4.BackColor = Color.Gray
            chkRel4Time.Checked = False
        End If

        ' Only the first three relays have picture mirrors; copying after all four blocks picks up
        ' the colours just set.
        picR1.BackColor = lblRel1.BackColor
        picR2.BackColor = lblRel2.BackColor
        picR3.BackColor = lblRel3.BackColor
    End Sub

    ''' <summary>
    ''' Picks one of three fixed telegrams by RelNr and sends it; a RelNr other than 1 or 2 keeps
    ''' the initial string, the same as the RelNr 0 case. Unlike RelaisSchalten it neither reads the
    ''' current state nor refreshes any display.
    ''' </summary>
    Private Sub RelaisControl(ByVal RelNr As Integer)
        Dim SendTelegr As String
        SendTelegr = "0110002A0001000119CD"
        If RelNr = 0 Then SendTelegr = "0110002A0001000119CD"
        If RelNr = 1 Then SendTelegr = "0110002A0001000219CD "
        If RelNr = 2 Then SendTelegr = "0110002A00010004D9C3"
        MB_SchreibLes(SendTelegr)
    End Sub

    ''' <summary>
    ''' Keeps txtCRC in step with the data part as soon as it changes.
    ''' </summary>
    Private Sub lblDaten_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDaten.TextChanged
        ShowCRC()
    End Sub

    ''' <summary>
    ''' The CRC covers header text followed by data text, after both pass through ClearSpace, so
    ''' their order in the concatenation matters.
    ''' </summary>
    Public Sub ShowCRC()
        Dim mystr As String
        Dim crc As String

        mystr = lblHeader.Text & lblDaten.Text
        mystr = ClearSpace(mystr)
        crc = CalcCRC(mystr)
        txtCRC.Text = crc
    End Sub

    ''' <summary>
    ''' Toggles service mode on the unit addressed in ntxtAdr. The caption names the action the next
    ''' click performs, and the back colour is what the relay check-box handlers test.
    ''' </summary>
    Private Sub btnServiceOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnServiceOn.Click
        Dim hStr As String
        Dim SendTelegr As String

        If Not Comm1.IsOpen Then
            MsgBox("Keine Verbindung", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If CheckSlaveExist() = False Then Exit Sub

        hStr = ntxtAdr.Text
        ' Hex of the address text, padded to two digits: 5 gives "05", 12 gives "0C"; above 255
        ' Right keeps only the last two hex digits.
        hStr = Strings.Right("0" & Hex(hStr), 2)
        ' With address 1, a click while the caption is not "Servicemode aus" sends
        ' "0110003C0001020000" and enables manual relay control.
        SendTelegr = hStr & "10"
        SendTelegr += "003C"
        SendTelegr += "0001"
        SendTelegr += "02"
        ' Value 0001 goes with disabling the relay boxes and a white button, 0000 with enabling
        ' them and a coral button.
        If btnServiceOn.Text = "Servicemode aus" Then
            SendTelegr += "0001"
            MB_SchreibLes(SendTelegr)
            btnServiceOn.Text = "Servicemode ein"
            ' White is the flag the relay check-box handlers test, so it is set before
            ' ShowRelaisStatus below updates the boxes; this keeps that update from sending switch
            ' commands.
            btnServiceOn.BackColor = Color.White
            chkRelais1.Enabled = False
            chkRelais2.Enabled = False
            chkRelais3.Enabled = False
            chkRel4Time.Enabled = False
        Else
            SendTelegr += "0000"
            MB_SchreibLes(SendTelegr)
            btnServiceOn.Text = "Servicemode aus"
            btnServiceOn.BackColor = Color.Coral
            chkRelais1.Enabled = True
            chkRelais2.Enabled = True
            chkRelais3.Enabled = True
            chkRel4Time.Enabled = True
        End If

        ' Refreshes the relay displays after the mode change; ShowRelaisStatus reads fixed unit 1,
        ' not ntxtAdr.
        ShowRelaisStatus(4)
    End Sub

    ''' <summary>
    ''' A header repaint also refreshes the CRC, covering header changes that never pass through
    ''' lblDaten.
    ''' </summary>
    Private Sub lblHeader_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles lblHeader.Invalidated
        ShowCRC()
    End Sub

    Private Sub txtTermSend_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTermSend.TextChanged
        With txtTermSend
            ' Moves the caret to the end so the newest sent text stays in view.
            .Select(txtTermSend.Text.Length, 0)
            .ScrollToCaret()
        End With
    End Sub

    Private Sub txtTermRec_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTermRec.TextChanged
        With txtTermRec
            ' Same auto-scroll for the receive terminal, done by setting SelectionStart.
            .SelectionStart = Len(txtTermRec.Text)
            .ScrollToCaret()
        End With
    End Sub

    ''' <summary>
    ''' Has no Handles clause; btnStartUp clicks go to ToolStripButton1_Click further down.
    ''' </summary>
    Private Sub btnStartup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub dgvDataRec_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles dgvDataRec.CellValueChanged
        Dim i, j, CellNr As Integer

        For j = 1 To dgvDataRec.ColumnCount - 1
            For i = 1 To dgvDataRec.RowCount - 1
                CellNr = CInt(Val(dgvDataRec.Rows(i).Cells(j).Value))
            Next i
        Next j
    End Sub

    ''' <summary>
    ''' Reads a full value set for each unit marked present in tblSlaves. Requests go out one at a
    ''' time, and each parse reads lblReceive_Direct right after its own send. The labels are shared
    ''' by all units, so with several units present the last unit's values are what stay shown and
    ''' what timLogbuch logs.
    ''' </summary>
    Private Sub btn1Lesen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn1Lesen.Click
        Dim VoltSpal As String
        Dim i As Integer
        Dim TXD As String
        Dim TXD1 As String
        Dim lblSlave As Label
        Dim SlaveNr As Integer
        Dim Adr1 As String
        ' New Integer(4) creates five entries, 0 to 4; only 0 to 3 are checked below.
        Dim SlaveExist() As Integer = New Integer(4) {}

        SlaveNr = 0

        ' The PC time is stamped at every click, even when the port turns out to be closed.
        lblPcTime.Text = Format(Now, "d.M.yy H:mm:ss")

        If Not Comm1.IsOpen Then
            System.Windows.Forms.MessageBox.Show("No Com Connected!")
            Exit Sub
        End If

        If CheckSlaveExist() = False Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        'Check if BMS-Master (MonitorScreen) is present
        For Each lblSlave In tblSlaves.Controls
            ' The label's last character is the unit number: a label ending in "3" maps to entry
            ' 2. Every control in tblSlaves must be a Label, or the For Each cast fails.
            SlaveNr = CInt(Val(Strings.Right(lblSlave.Text, 1)) - 1)
            ' Any label text containing "No" counts as absent; all others count as present.
            If InStr(lblSlave.Text, "No") > 0 Then
                SlaveExist(SlaveNr) = 0
            Else
                SlaveExist(SlaveNr) = 1
            End If
        Next
        ' Only entries 0 to 3 are summed, so monitoring needs at least one of units 1 to 4.
        If SlaveExist(0) + SlaveExist(1) + SlaveExist(2) + SlaveExist(3) = 0 Then
            MsgBox("No monitoring possible. No Battery-Management-Master connected. ")
            Exit Sub
        End If

        'proof if BMSMaster is installed
        For i = 0 To 3
            ' Entry i is the unit at address i + 1.
            If SlaveExist(i) > 0 Then
                ' Hex of the unit number, padded to two digits; for i = 2 this is "03".
                Adr1 = Format(Hex(i + 1), "")
                Adr1 = Strings.Right("00" & Adr1, 2)
                ReadVoltStatus(i + 1)
                StatusLabel1.Text = "Read Out Voltages"

                ShowVolt()
                StatusLabel1.Text = "Display Voltages"

                StatusLabel1.Text = "Read Out Relay"
                ' ReadRelaisStatus gets this unit's address, but ShowRelaisStatus then reads unit
                ' 1 for the lamps and boxes.
                Dim iV As Integer = ReadRelaisStatus(i + 1)
                lblRelais.Text = Str(iV)
                ShowRelaisStatus(4)

                'ReadErrors Modul
                TXD = Adr1 & "04"
                ' TXD is the address plus "04"; each read appends a register and a count, so the
                ' unit 1 error count request is "010400440001".
                TXD1 = TXD & "0044"
                TXD1 += "0001"
                MB_SchreibLes(TXD1)
                ' The value field is reply characters 7 to 10 parsed as hex: "000C" becomes 12.
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 4)
                lblFehleranz.Text = CStr(Val("&H" & VoltSpal))

                'Read current
                TXD1 = TXD & "0047"
                TXD1 += "0001"
                MB_SchreibLes(TXD1)
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 4)
                lblStrom.Text = CStr(Val("&H" & VoltSpal))

                'Read voltage
                TXD1 = TXD & "0029"
                TXD1 += "0001"
                MB_SchreibLes(TXD1)
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 4)
                ' Scaled by 10: a raw "01F4" (500) shows as 50.
                lblSpannung.Text = CStr(Val("&H" & VoltSpal) / 10)

                'Read Voltage mean
                TXD1 = TXD & "0040"
                TXD1 += "0001"
                MB_SchreibLes(TXD1)
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 4)
                ' Divided by 1000: a raw "0CE4" (3300) shows as 3.3, using the current culture's
                ' decimal separator.
                lblVoltMean.Text = CStr(Val("&H" & VoltSpal) / 1000)

                'Read Voltage max
                TXD1 = TXD & "003F"
                TXD1 += "0001"
                MB_SchreibLes(TXD1)
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 4)
                lblVoltMax.Text = CStr(Val("&H" & VoltSpal) / 1000)

                'Read Voltage min
                TXD1 = TXD & "003E"
                TXD1 += "0001"
                MB_SchreibLes(TXD1)
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 4)
                lblVoltMin.Text = CStr(Val("&H" & VoltSpal) / 1000)

                'Read Time will be not implemented actually
                TXD1 = TXD & "0050"
                TXD1 += "0002"
                MB_SchreibLes(TXD1)
                ' Two registers are requested, so eight hex characters are taken; Label37 shows
                ' them raw and lblTimeRead shows their parsed value.
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 8)
                Label37.Text = VoltSpal
                lblTimeRead.Text = CStr(Val("&H" & VoltSpal))

                'Read Time will be not implemented actually
                TXD1 = TXD & "0052"
                TXD1 += "0002"
                MB_SchreibLes(TXD1)
                VoltSpal = Mid(lblReceive_Direct.Text, 7, 8)
                Label39.Text = VoltSpal
                lblCC.Text = CStr(Val("&H" & VoltSpal))
            End If
        Next    'Slave i exists
        ' Colouring runs once after all units are read, against the udObere and udUntere
        ' thresholds.
        ColorizeCellVolt()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        StatusLabel1.Text = "Read Out Complete"
    End Sub

    ''' <summary>
    ''' Toggles cyclic monitoring, with the caption holding the state; while running, every 10,000
    ''' ms tick performs a full btn1Lesen_Click read.
    ''' </summary>
    Private Sub btnZLesen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZLesen.Click
        Dim SlaveExist() As Integer = New Integer(4) {}

        If Not Comm1.IsOpen Then
            MsgBox("No Connection", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If CheckSlaveExist() = False Then Exit Sub

        'Startet und Stopt lesen der Monitorwerte
        If btnZLesen.Text = "Zyklisch Lesen" Then
            timMonitor.Enabled = True
            timMonitor.Interval = 10000
            btnZLesen.Text = "STOP"
            lblLes.Visible = True
            btnZLesen.BackColor = Color.AliceBlue
        Else
            timMonitor.Enabled = False
            btnZLesen.Text = "Zyklisch Lesen"
            lblLes.Visible = False
            btnZLesen.BackColor = Color.LightGray
        End If
    End Sub

    ''' <summary>
    ''' Steps picZyklusLes right by its own width each tick as a progress lamp. It wraps to the
    ''' button's left edge once its right edge passes 10 px short of the button's end. Example: a
    ''' button at Left 100, Width 120 ends at 210; a 20-px picture at 200 (right edge 220) jumps
    ''' back to 100.
    ''' </summary>
    Private Sub timMonitor_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timMonitor.Tick
        Dim LampenPosEnd As Integer
        Dim LampenPosStart As Integer

        LampenPosEnd = btnZLesen.Left + btnZLesen.Width - 10
        LampenPosStart = btnZLesen.Left
        If picZyklusLes.Left + picZyklusLes.Width > LampenPosEnd Then
            picZyklusLes.Left = LampenPosStart
        Else
            picZyklusLes.Left = picZyklusLes.Left + picZyklusLes.Width
        End If

        ' A closed port stops the timer, but the read below still runs for this tick, and
        ' btn1Lesen_Click shows its own no-connection message.
        If Not Comm1.IsOpen Then
            timMonitor.Enabled = False
            MsgBox("Timeraufruf hat keine Verbindung", MsgBoxStyle.Exclamation)
        End If
        btn1Lesen_Click(sender, e)
    End Sub

    Private Sub dgvDataSend_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDataSend.CellContentClick
        ' Content clicks and finished edits reuse the selection handler, so the send grid is
        ' processed the same way for all three events.
        dgvDataSend_SelectionChanged(sender, e)
    End Sub

    Private Sub dgvDataSend_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDataSend.CellEndEdit
        dgvDataSend_SelectionChanged(sender, e)
    End Sub

    Private Sub chkRel4Time_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRel4Time.CheckedChanged
        ' Relay 4 is passed to RelaisSchalten as number 5, where relays 1 to 3 pass 1 to 3;
        ' ShowRelaisStatus likewise reads this relay from bit &H10 rather than 8.
        If btnServiceOn.BackColor = Color.White Then Exit Sub
        If chkRel4Time.Checked Then
            RelaisSchalten(5, 1)
        Else
            RelaisSchalten(5, 0)
        End If
    End Sub

    Private Sub chkRelais1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRelais1.CheckedChanged
        ' Checked becomes bit value 1, unchecked 0. The white-button guard also stops echoes when
        ' ShowRelaisStatus sets the box while service mode is off.
        If btnServiceOn.BackColor = Color.White Then Exit Sub
        If chkRelais1.Checked Then
            RelaisSchalten(1, 1)
        Else
            RelaisSchalten(1, 0)
        End If
    End Sub

    Private Sub chkRelais2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRelais2.CheckedChanged
        If btnServiceOn.BackColor = Color.White Then Exit Sub
        If chkRelais2.Checked Then
            RelaisSchalten(2, 1)
        Else
            RelaisSchalten(2, 0)
        End If
    End Sub

    Private Sub chkRelais3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRelais3.CheckedChanged
        If btnServiceOn.BackColor = Color.White Then Exit Sub
        If chkRelais3.Checked Then
            RelaisSchalten(3, 1)
        Else
            RelaisSchalten(3, 0)
        End If
    End Sub

    ''' <summary>
    ''' Read-modify-write of the relay register. It reads the current pattern, changes one bit with
    ''' SetBitInByte and writes the whole pattern to the unit in ntxtAdr, then re-reads to colour
    ''' three lamps. The current state is always read from unit 1, whatever ntxtAdr holds.
    ''' </summary>
    Private Sub RelaisSchalten(ByVal Rel As Integer, ByVal Schalt As Integer)
        Dim SendTelegrAdr As String
        Dim SendTelegrSchalten As String
        Dim SendTelegrAnzByte As String
        Dim SendTelegrWert As String
        Dim SendTelegr As String = ""
        Dim Relais As Byte
        Dim HStr As String

        HStr = ntxtAdr.Text

        HStr = Strings.Right("0" & Hex(HStr), 2)
        SendTelegrAdr = HStr

        SendTelegrSchalten = "002A0001"
        SendTelegrAnzByte = "02"
        SendTelegrWert = Hex(Rel)
        SendTelegrWert = Strings.Right("000" & SendTelegrWert, 4)
        Dim iV As Integer = ReadRelaisStatus(1)
        ' CByte keeps the pattern within 0 to 255; a register value above that throws
        ' OverflowException.
        Relais = CByte(iV)
        Relais = SetBitInByte(Relais, Rel, CByte(Schalt))
        ' The byte becomes four hex digits: &H17 gives "0017".
        SendTelegrWert = Hex(Relais)
        SendTelegrWert = Strings.Right("000" & SendTelegrWert, 4)

        ' The final telegram is address, "10", "002A0001", "02", value; with address 1 and pattern
        ' &H03 it is "0110002A0001020003".
        SendTelegr = SendTelegrAdr
        SendTelegr += "10"
        SendTelegr += SendTelegrSchalten
        SendTelegr += SendTelegrAnzByte
        SendTelegr += SendTelegrWert
        MB_SchreibLes(SendTelegr)

        ' The lamps show what the unit reports after the write, not what was requested; relay 4 is
        ' not redrawn here.
        iV = ReadRelaisStatus(1)
        If (iV And 1) = 1 Then
            lblRel1.BackColor = Color.Lime
        Else
            lblRel1.BackColor = Color.Gray
        End If

        If (iV And 2) = 2 Then
            lblRel2.BackColor = Color.Lime
        Else
            lblRel2.BackColor = Color.Gray
        End If

        If (iV And 4) = 4 Then
            lblRel3.BackColor = Color.Lime
        Else
            lblRel3.BackColor = Color.Gray
        End If
    End Sub

    Private Sub btnLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLog.Click
        ' The disabled button doubles as the logging-active flag. LogFileWrite writes only while
        ' btnLog is disabled, and Cancel re-enables it.
        btnLog.Enabled = False
        Dim ret As String = MsgBox("Logging file *.log in directory:" & vbCr & CurDir(), MsgBoxStyle.OkCancel)
        If ret = vbCancel Then
            btnLog.Enabled = True
            Exit Sub
        End If
        LogFileOpen()
        timLogbuch.Enabled = True
    End Sub

    Private Sub LogFileClose()
        Dim FileNrList(0) As Integer
        ' Closes only the log file number; mFileNr is left untouched.
        FileNrList(0) = mLogFileNr
        FileClose(FileNrList)
    End Sub

    Private Sub LogFileOpen()
        Dim strLogFilename As String

        mFileNr = FreeFile()
        ' Named by the current minute in the pattern yyyy_MM_dd_HH_mm.LOG, in the current
        ' directory. A second open within the same minute reuses the name, and OpenMode.Output
        ' replaces that file's content.
        strLogFilename = Format(Now, "yyyy_MM_dd_HH_mm") & ".LOG"

        mLogFileNr = FreeFile()
        FileOpen(mLogFileNr, strLogFilename, OpenMode.Output)
    End Sub

    Private Sub btnAscii_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAscii.Click
        frmAscii.Show()
        ShowVolt()
    End Sub

    Private Sub btnInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        frmInfo.Show()
    End Sub

    ''' <summary>
    ''' Timer seconds from the previous log tick, compared against on the next tick.
    ''' </summary>
    Dim ActualSeconds As Integer
    Private Sub timLogbuch_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles timLogbuch.Tick
        Dim LogInfos As String
        Dim LogInfos1 As String
        Dim LogInfos2 As String
        Dim Volt1 As String
        Dim StrVolt As String
        Dim iVolt As Integer

        ' Line layout: general-format timestamp, "Volt", error count, status, relay, max, min,
        ' mean voltage, voltage, current and lblCC. Fields are separated by ";", and CRLF ends the
        ' line. The values are whatever btn1Lesen_Click last put in the labels.
        LogInfos = Format(Now, "") & ";Volt; "
        ' DateAndTime.Timer counts seconds since midnight. The value fails to rise only after
        ' midnight or when two ticks round to the same second, and then the log is closed and a
        ' new file opened. Example: previous 86399, now 2 gives a new file.
        Dim SkNo As Integer = CInt(DateAndTime.Timer)
        If SkNo <= ActualSeconds Then
            LogFileClose()
            mFileNr = FreeFile()
            LogFileOpen()
        End If
        ActualSeconds = SkNo

        'Monitoring all cell-Voltages
        For i = 1 To dgrCellVolt.RowCount
            For j = 1 To dgrCellVolt.ColumnCount
                Volt1 = CStr(dgvDataRec.Rows(0).Cells(i).Value)
                iVolt = CInt(Calc_mV(Volt1))
                StrVolt = Str(iVolt) & ";"
            Next j
        Next i

        'Monitoring 
        LogInfos1 = (lblFehleranz.Text + ";")
        LogInfos1 += lblStatus.Text + ";"
        LogInfos1 += lblRelais.Text + ";"

        'Battery current
        LogInfos2 = lblVoltMax.Text + ";"
        LogInfos2 += lblVoltMin.Text + ";"
        LogInfos2 += lblVoltMean.Text + ";"
        LogInfos2 += lblSpannung.Text + ";"
        LogInfos2 += lblStrom.Text + ";"
        LogInfos2 += lblCC.Text & vbCrLf

        'Bilding LogfileString

        LogInfos += LogInfos1 + LogInfos2

        Beep()
        LogFileWrite(LogInfos)
    End Sub

    ''' <summary>
    ''' Writes nothing for empty text or while logging is off. Text longer than 200 characters goes
    ''' out as the first 200 plus LF CR, then the rest, so 250 characters become 200 and 50.
    ''' </summary>
    Sub LogFileWrite(TXD As String)
        Dim TXD2 As String
        If TXD = "" Then Exit Sub
        If btnLog.Enabled = True Then Exit Sub

        'in a Com port app, we need to write the log file after 
        'each RX/TX event because the app may close at any time (user)
        If Len(TXD) > 200 Then
            TXD2 = Strings.Left(TXD, 200)
            TXD = Strings.Right(TXD, Len(TXD) - Len(TXD2))
            TXD2 = TXD2 & vbLf & vbCr
            Print(mLogFileNr, TXD2)
            Print(mLogFileNr, TXD)
        Else
            Print(mLogFileNr, TXD)
        End If
    End Sub

    ''' <summary>
    ''' Each count comes from column 1 of its parameter row: modules from row 18, total from row 19
    ''' and cells from row 11. When column 1 reads 0 the count falls back to column 2; an empty cell
    ''' (Nothing) also converts to 0 and falls back.
    ''' </summary>
    Private Sub ShowOverView()
        Dim AnzMod, AnzZel As Integer
        Dim ampGes As Integer

        ' Gets the parameter information into the configuration box

        AnzMod = CInt(dgvParameter.Rows(18).Cells(1).Value)
        If AnzMod = 0 Then
            AnzMod = CInt(dgvParameter.Rows(18).Cells(2).Value)
        End If
        txtAnzModule.Text = CStr(AnzMod)

        ampGes = CInt(dgvParameter.Rows(19).Cells(1).Value)
        If ampGes = 0 Then
            ampGes = CInt(dgvParameter.Rows(19).Cells(2).Value)
        End If
        txtAnzGesamt.Text = CStr(ampGes)

        AnzZel = CInt(dgvParameter.Rows(11).Cells(1).Value)
        If AnzZel = 0 Then
            AnzZel = CInt(dgvParameter.Rows(11).Cells(2).Value)
        End If
        txtAnzZellen.Text = CStr(AnzZel)
    End Sub

    ''' <summary>
    ''' Handles btnStartUp despite its name.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartUp.Click
        ShowStartUp()
    End Sub

    Private Sub btnEingabeConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEingabeConfig.Click
        ' Switching to test editing makes the six boxes white and editable; switching back reloads
        ' them from the parameter grid first, then locks them in MistyRose.
        If btnEingabeConfig.Text = "Daten ändern nur zum Test" Then
            btnEingabeConfig.Text = "Daten aus der Anlage"
            txtAnzModule.BackColor = Color.White
            txtAnzGesamt.BackColor = Color.White
            txtAnzZellen.BackColor = Color.White
            txtSpannungGesamt.BackColor = Color.White
            txtStromGesamt.BackColor = Color.White
            txtCellProBal.BackColor = Color.White

            txtAnzModule.ReadOnly = False
            txtAnzGesamt.ReadOnly = False
            txtAnzZellen.ReadOnly = False
            txtSpannungGesamt.ReadOnly = False
            txtStromGesamt.ReadOnly = False
            txtCellProBal.ReadOnly = False
        Else
            ' Reloading sets the box texts, which fires their TextChanged handlers and rebuilds
            ' the monitor layout before the boxes are locked.
            GetListParams()
            btnEingabeConfig.Text = "Daten ändern nur zum Test"
            txtAnzModule.BackColor = Color.MistyRose
            txtAnzGesamt.BackColor = Color.MistyRose
            txtAnzZellen.BackColor = Color.MistyRose
            txtSpannungGesamt.BackColor = Color.MistyRose
            txtStromGesamt.BackColor = Color.MistyRose
            txtCellProBal.BackColor = Color.MistyRose

            txtAnzModule.ReadOnly = True
            txtAnzGesamt.ReadOnly = True
            txtAnzZellen.ReadOnly = True
            txtSpannungGesamt.ReadOnly = True
            txtStromGesamt.ReadOnly = True
            txtCellProBal.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike ShowOverView, this takes column 1 only, with no column-2 fallback.
    ''' </summary>
    Private Sub GetListParams()
        Dim iV As Integer

        ' Gets the parameter information into the configuration box

        txtAnzModule.Text = CStr(dgvParameter.Rows(18).Cells(1).Value)
        txtAnzGesamt.Text = CStr(dgvParameter.Rows(19).Cells(1).Value)
        txtAnzZellen.Text = CStr(dgvParameter.Rows(11).Cells(1).Value)
        ' Row 0 is divided by 1000 and rounded by CInt: 52400 becomes 52 and 52600 becomes 53.
        iV = CInt(Val(dgvParameter.Rows(0).Cells(1).Value) / 1000)
        txtSpannungGesamt.Text = iV.ToString
        txtStromGesamt.Text = CStr(dgvParameter.Rows(15).Cells(1).Value)
        'There is no parameter in the BMS for it
        txtCellProBal.Text = CStr(12)
    End Sub

    Private Sub txtAnzModule_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnzModule.TextChanged
        Dim Wert As Double

        ' Zero or non-numeric text (Val gives 0) is ignored, so clearing the box does not rebuild
        ' anything. Any other value re-lays the labels and the cell grid.
        Wert = Val(txtAnzModule.Text)
        If Wert = 0 Then Exit Sub
        RefreshMonitorLabels()
        UpdateGridCellVolt()
    End Sub

    Private Sub txtCellProBal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCellProBal.TextChanged
        Dim Wert As Double

        ' Same guard as the module count; each of the four count boxes triggers the full refresh.
        Wert = Val(txtCellProBal.Text)
        If Wert = 0 Then Exit Sub
        RefreshMonitorLabels()
        UpdateGridCellVolt()
    End Sub

    Private Sub txtAnzZellen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnzZellen.TextChanged
        Dim Wert As Double

        Wert = Val(txtAnzZellen.Text)
        If Wert = 0 Then Exit Sub
        RefreshMonitorLabels()
        UpdateGridCellVolt()
    End Sub

    Private Sub txtAnzGesamt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnzGesamt.TextChanged
        Dim Wert As Double

        Wert = Val(txtAnzGesamt.Text)
        If Wert = 0 Then Exit Sub
        RefreshMonitorLabels()
        UpdateGridCellVolt()
    End Sub

    Private Sub cmdClearTerm_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearTerm.Click
        txtTermRec.Text = ""
        txtTermSend.Text = ""
    End Sub

    Private Sub btnClearCellVolt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearCellVolt.Click
        Dim Adr, i As Integer

        ' Empties every cell and resets its colour to white; ColorizeCellVolt repaints the cells
        ' on the next read.
        For i = 0 To dgrCellVolt.RowCount - 1
            For Adr = 0 To dgrCellVolt.ColumnCount - 1
                dgrCellVolt.Rows(i).Cells(Adr).Value = Nothing
                dgrCellVolt.Rows(i).Cells(Adr).Style.BackColor = Color.White
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills lblReceive_Direct with a synthetic reply to exercise the display without a unit. The
    ''' reply is "020480" followed by the 96 decimal numbers 1003, 1006 … 1288, each four digits,
    ''' giving 390 characters.
    ''' </summary>
    Private Sub btnTabVoll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTabVoll.Click
        Dim i As Integer
        Dim RecTelegr As String = "020480"
        Dim Voltage As Integer
        Dim VoltageStr As String

        For i = 1 To 96
            Voltage = 1000 + 3 * i
            VoltageStr = Voltage.ToString
            RecTelegr += VoltageStr
        Next

        lblReceive_Direct.Text = RecTelegr
        ShowVolt()
        ColorizeCellVolt()
    End Sub

    Private Sub udObere_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udObere.ValueChanged
        ' Changing either threshold recolours the grid at once, without a new read.
        ColorizeCellVolt()
    End Sub

    Private Sub udUntere_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udUntere.ValueChanged
        ColorizeCellVolt()
    End Sub

End Class
