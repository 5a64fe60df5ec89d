' Sets up and fills the form's DataGridView tables (bytes to send, cell voltages, received data
' and a three-column parameter table), colours cell-voltage entries against two limit controls,
' and checks the slave labels for a connected CMC before monitoring. Parameters move between the
' grid and a text file with one `name;value;unit` line per row. Loading goes from the read button
' to ParamFileRead, which rebuilds the grid with BuildGridParameter's defaults and then overwrites
' rows from the file. Saving goes from the save button to ParamFileSave, which writes the grid
' back in the same format. The methods share no state of their own, only the form's controls.
Imports System.Drawing.Font
Imports System.Math
Imports System.Threading
Imports Microsoft.VisualBasic

Partial Public Class frmStart
    Inherits System.Windows.Forms.Form

#Region "Eigene Vars, etc;"

    Sub BuildGridDataSend()
        Dim i, NumberOfByte As Integer

        ' The column count follows the numeric control, so one column stands for one byte.
        ' lblBytes gets DezToByte2 of twice that count.
        NumberOfByte = Convert.ToInt32(ntxtAnzahl.Value)
        With dgvDataSend
            ' Every rebuild resets all cells to 0, so values already typed into the send grid are
            ' lost.
            .ColumnCount = NumberOfByte
            .RowCount = 1
            .Rows(0).HeaderCell.Value = "Dezimal"
            For i = 1 To NumberOfByte
                dgvDataSend.Columns(i - 1).Width = 41
                ' Str puts a leading space in front of positive numbers, so column 1 is named "
                ' 1".
                dgvDataSend.Columns(i - 1).Name = Str(i)
                dgvDataSend.Rows(0).Cells(i - 1).Value = 0
            Next

        End With
        lblBytes.Text = DezToByte2(2 * NumberOfByte)
    End Sub

    Sub UpdateGridCellVolt()
        Dim SpaltenAnz As Integer = 12
        Dim ReihenAnz As Integer = 4
        Dim AktSpalte, AktReihe As Integer


        ' Val reads the leading number of each text box and replaces the defaults of 12 and 4.
        ' Empty or non-numeric text gives 0 and clears the grid.
        SpaltenAnz = Val(txtAnzZellen.Text)
        ReihenAnz = Val(txtAnzModule.Text)

        With dgrCellVolt
            .ColumnCount = SpaltenAnz
            .RowCount = ReihenAnz
            For AktReihe = 0 To dgrCellVolt.RowCount - 1
                ' Rows are lettered from 65 on: row 0 is "A" and row 3 is "D".
                .Rows(AktReihe).HeaderCell.Value = Chr(65 + AktReihe) & ""
            Next

            For AktSpalte = 1 To SpaltenAnz
                .Columns(AktSpalte - 1).Name = Str(AktSpalte)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Colours each cell-voltage cell from its value and the udUntere/udObere limits. The checks
    ''' run in order and a later one overrides an earlier one. With limits 3200 and 4200, a cell
    ''' holding 4250 first turns LightGreen and then Coral, and 3100 turns Wheat. The empty-cell
    ''' test comes last, so an empty cell ends White whatever the limit tests chose.
    ''' </summary>
    Private Sub ColorizeCellVolt()
        Dim Reihe As Integer
        Dim Spalte As Integer

        For Reihe = 0 To dgrCellVolt.RowCount - 1
            For Spalte = 0 To dgrCellVolt.ColumnCount - 1
                ' Cell values are compared to the Decimal limits with late binding, so numeric
                ' text in a cell is converted before the comparison.
                If dgrCellVolt.Rows(Reihe).Cells(Spalte).Value < udUntere.Value Then
                    dgrCellVolt.Rows(Reihe).Cells(Spalte).Style.BackColor = Color.Wheat
                Else
                    dgrCellVolt.Rows(Reihe).Cells(Spalte).Style.BackColor = Color.LightGreen
                End If
                If dgrCellVolt.Rows(Reihe).Cells(Spalte).Value > udObere.Value Then
                    dgrCellVolt.Rows(Reihe).Cells(Spalte).Style.BackColor = Color.Coral
                End If
                If dgrCellVolt.Rows(Reihe).Cells(Spalte).Value = "" Then
                    'Zelle leer, kein Wert
                    dgrCellVolt.Rows(Reihe).Cells(Spalte).Style.BackColor = Color.White
                End If

            Next
        Next


    End Sub


    ''' <summary>
    ''' Builds a fixed 12-by-4 grid and sets its large font and colours. UpdateGridCellVolt later
    ''' resizes it from the text boxes but leaves these styles as they are.
    ''' </summary>
    Sub BuildGridCellVolt()
        Dim AktSpalte, AktReihe As Integer
        Dim SpaltenAnz As Integer = 12
        Dim ReihenAnz As Integer = 4

        With dgrCellVolt
            .ColumnCount = SpaltenAnz
            .RowCount = ReihenAnz
            .DefaultCellStyle.Font = New Font("Tahoma", 22)
            .DefaultCellStyle.ForeColor = Color.Blue
            .DefaultCellStyle.BackColor = Color.Beige
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.SelectionBackColor = Color.Black

        End With
        For AktSpalte = 1 To SpaltenAnz
            dgrCellVolt.Columns(AktSpalte - 1).Width = 80
            dgrCellVolt.Columns(AktSpalte - 1).Name = Str(AktSpalte)
        Next
        For AktReihe = 0 To ReihenAnz - 1
            dgrCellVolt.Rows(AktReihe).HeaderCell.Value = Chr(65 + AktReihe) & ""
        Next
    End Sub

    ''' <summary>
    ''' Sizes the raw and decimal receive grids the same way, so a cell in one always matches the
    ''' same cell in the other. Reihen must be at least 1 because Rows(0) is addressed directly.
    ''' </summary>
    Private Sub BuildGridDataRec(ByVal Spalten As Integer, ByVal Reihen As Integer)
        Dim AktSpalte, AktReihe As Integer

        With dgvDataRec
            .ColumnCount = Spalten
            .RowCount = Reihen
            ' This header is overwritten by the numbering loop below with Str(1), which is " 1".
            .Rows(0).HeaderCell.Value = "1"

        End With

        With dgvDataDezimal
            .ColumnCount = Spalten
            .RowCount = Reihen
            .Rows(0).HeaderCell.Value = "1"

        End With

        For AktSpalte = 1 To Spalten
            dgvDataRec.Columns(AktSpalte - 1).Width = 41
            dgvDataRec.Columns(AktSpalte - 1).Name = Str(AktSpalte)
            dgvDataDezimal.Columns(AktSpalte - 1).Width = 41
            dgvDataDezimal.Columns(AktSpalte - 1).Name = Str(AktSpalte)
        Next

        For AktReihe = 1 To Reihen
            dgvDataRec.Rows(AktReihe - 1).HeaderCell.Value = Str(AktReihe)
            dgvDataDezimal.Rows(AktReihe - 1).HeaderCell.Value = Str(AktReihe)
        Next

    End Sub

    ''' <summary>
    ''' Column 0 holds the field name, column 1 the value that is stored and edited, and column 2
    ''' the value with its unit. Reihen must be at least 23 because rows 0 to 22 are filled with
    ''' defaults here. ParamFileRead always passes at least 32.
    ''' </summary>
    Private Sub BuildGridParameter(ByVal Reihen As Integer)
        Dim Spalten As Integer = 3
        With dgvParameter
            .ColumnCount = Spalten
            .RowCount = Reihen
        End With

        Dim AktReihe As Integer

        For AktReihe = 0 To Reihen - 1
            dgvParameter.Rows(AktReihe).HeaderCell.Value = Str(AktReihe + 1)
        Next

        'Einträge in die Tabelle machen: Spalte 1: Feldbeschreibung
        dgvParameter.Rows(0).Cells(0).Value = "Messumformer-Offset"
        dgvParameter.Rows(1).Cells(0).Value = "Messumformer-Messbereich"
        dgvParameter.Rows(2).Cells(0).Value = "Leitungswiderstand"
        dgvParameter.Rows(3).Cells(0).Value = "Abs. Obere Schwelle"
        dgvParameter.Rows(4).Cells(0).Value = "Schwelle Nullstrom"
        dgvParameter.Rows(5).Cells(0).Value = "Reduktion Laden bei"
        dgvParameter.Rows(6).Cells(0).Value = "Balancebereich oben"
        dgvParameter.Rows(7).Cells(0).Value = "Balancebereich unten"
        dgvParameter.Rows(8).Cells(0).Value = "Reduktion Laststrom. 40%"
        dgvParameter.Rows(9).Cells(0).Value = "Abs. Untere Schwelle"
        dgvParameter.Rows(10).Cells(0).Value = "Abweichung Balancing."
        dgvParameter.Rows(11).Cells(0).Value = "Anzahl Zellen in Serie"
        dgvParameter.Rows(12).Cells(0).Value = "Schwelle Netzteil ein"
        dgvParameter.Rows(13).Cells(0).Value = "Dauer Balancing lang"
        dgvParameter.Rows(14).Cells(0).Value = "max. Laststrom"
        dgvParameter.Rows(15).Cells(0).Value = "max. Ladestrom"
        dgvParameter.Rows(16).Cells(0).Value = "Fehlermaske"
        dgvParameter.Rows(17).Cells(0).Value = "Max. Temperatur"
        dgvParameter.Rows(18).Cells(0).Value = "Anzahl Balancer"
        dgvParameter.Rows(19).Cells(0).Value = "Anzahl Zellen gesamt"
        dgvParameter.Rows(20).Cells(0).Value = "Hysterese abs. Schwelle"
        dgvParameter.Rows(21).Cells(0).Value = "Dauer Balancind kurz"
        dgvParameter.Rows(22).Cells(0).Value = "Hysterese Netzteil aus."

        'Einträge in die Tabelle machen: Spalte 3: Umrechnung
        dgvParameter.Rows(0).Cells(2).Value = "5000 [mV]"
        dgvParameter.Rows(1).Cells(2).Value = "200 [A]"
        dgvParameter.Rows(2).Cells(2).Value = "50 [mOhm]"
        dgvParameter.Rows(3).Cells(2).Value = "4250 [mV]"
        dgvParameter.Rows(4).Cells(2).Value = "4200 [mV]"
        dgvParameter.Rows(5).Cells(2).Value = "4000 [mV]"
        dgvParameter.Rows(6).Cells(2).Value = "4000 [mV]"
        dgvParameter.Rows(7).Cells(2).Value = "3400 [mV]"
        dgvParameter.Rows(8).Cells(2).Value = "3300 [mV]"
        dgvParameter.Rows(9).Cells(2).Value = "3200 [mV]"
        dgvParameter.Rows(10).Cells(2).Value = "25 [mV]"
        dgvParameter.Rows(11).Cells(2).Value = "12"
        dgvParameter.Rows(12).Cells(2).Value = "450 [0,1V]"
        dgvParameter.Rows(13).Cells(2).Value = "100 [s]"
        dgvParameter.Rows(14).Cells(2).Value = "150[A]"
        dgvParameter.Rows(15).Cells(2).Value = "150 [A]"
        dgvParameter.Rows(16).Cells(2).Value = "3"
        dgvParameter.Rows(17).Cells(2).Value = "60 [°C]"
        dgvParameter.Rows(18).Cells(2).Value = "1"
        dgvParameter.Rows(19).Cells(2).Value = "12"
        dgvParameter.Rows(20).Cells(2).Value = "50 [s]"
        dgvParameter.Rows(21).Cells(2).Value = "60 [s]"
        dgvParameter.Rows(22).Cells(2).Value = "200 [0,1 V]"

        ' Column 1 repeats the numbers in column 2 without units. These are the values
        ' ParamFileSave writes as the second field.
        dgvParameter.Rows(0).Cells(1).Value = "5000"
        dgvParameter.Rows(1).Cells(1).Value = "200 "
        dgvParameter.Rows(2).Cells(1).Value = "50"
        dgvParameter.Rows(3).Cells(1).Value = "4250"
        dgvParameter.Rows(4).Cells(1).Value = "4200"
        dgvParameter.Rows(5).Cells(1).Value = "4000"
        dgvParameter.Rows(6).Cells(1).Value = "4000"
        dgvParameter.Rows(7).Cells(1).Value = "3400"
        dgvParameter.Rows(8).Cells(1).Value = "3300"
        dgvParameter.Rows(9).Cells(1).Value = "3200"
        dgvParameter.Rows(10).Cells(1).Value = "25"
        dgvParameter.Rows(11).Cells(1).Value = "12"
        dgvParameter.Rows(12).Cells(1).Value = "450"
        dgvParameter.Rows(13).Cells(1).Value = "100"
        dgvParameter.Rows(14).Cells(1).Value = "150"
        dgvParameter.Rows(15).Cells(1).Value = "150"
        dgvParameter.Rows(16).Cells(1).Value = "3"
        dgvParameter.Rows(17).Cells(1).Value = "60"
        dgvParameter.Rows(18).Cells(1).Value = "1"
        dgvParameter.Rows(19).Cells(1).Value = "12"
        dgvParameter.Rows(20).Cells(1).Value = "50"
        dgvParameter.Rows(21).Cells(1).Value = "60"
        dgvParameter.Rows(22).Cells(1).Value = "200"

        ' ShowOverView runs after the defaults are in place. When called from ParamFileRead, this
        ' happens before the file rows overwrite them.
        ShowOverView()
    End Sub


    ''' <summary>
    ''' Resets the four indicators to a grey "No CMC n" text. CheckSlaveExist treats any label text
    ''' containing "No" as absent and reads the slave number from its last character.
    ''' </summary>
    Private Sub ClearAllBMSind()
        indBMS1.Text = "No CMC 1"
        indBMS1.BackColor = Color.LightGray

        indBMS2.Text = "No CMC 2"
        indBMS2.BackColor = Color.LightGray

        indBMS3.Text = "No CMC 3"
        indBMS3.BackColor = Color.LightGray

        indBMS4.Text = "No CMC 4"
        indBMS4.BackColor = Color.LightGray

    End Sub

    ''' <summary>
    ''' Returns True only if the port is open and at least one label in tblSlaves lacks the text
    ''' "No". Each label's text must end in its slave digit: "CMC 3" gives SlaveNo 2 and sets Ind(2)
    ''' to 1. The message boxes tell the user why monitoring cannot start.
    ''' </summary>
    Private Function CheckSlaveExist() As Boolean
        Dim SlaveNo As Integer
        Dim Ind(4) As Integer
        CheckSlaveExist = False
        If Comm1.IsOpen = False Then
            MsgBox("No Connection", MsgBoxStyle.Exclamation)
            Exit Function
        End If


        Dim lbl As Label
        For Each lbl In tblSlaves.Controls
            SlaveNo = Val(Strings.Right(lbl.Text, 1)) - 1
            ' CompareMethod.Binary makes the test case-sensitive, so "no" or "NO" would count as
            ' connected.
            If InStr(lbl.Text, "No", CompareMethod.Binary) > 0 Then
                Ind(SlaveNo) = 0
            Else
                Ind(SlaveNo) = 1
                CheckSlaveExist = True
            End If
        Next
        ' Only Ind(0) to Ind(3) are summed, which covers slave digits 1 to 4.
        If Ind(0) + Ind(1) + Ind(2) + Ind(3) = 0 Then
            MsgBox("No monitoring possible. No CMC connected. ")
            CheckSlaveExist = False
            Exit Function
        End If

    End Function

#End Region

#Region "Carry out Start-File operations"


    ''' <summary>
    ''' Loads a parameter file into dgvParameter. Each non-empty line must hold at least two
    ''' semicolons, otherwise indexing SplitVec throws and the Catch shows the error text. File
    ''' lines overwrite rows from the top. With a 10-line file, rows 10 to 22 keep
    ''' BuildGridParameter's defaults, and rows 23 to 31 only get headers.
    ''' </summary>
    Private Sub ParamFileRead(ByVal DateiName As String)
        Dim FP, LengthF, i As Integer
        Dim Feldname, Value, Phys As String
        Dim SplitVec(3) As String
        ' Ln holds indexes 0 to 100, so at most 101 lines fit.
        Dim Ln(100) As Object
        Dim NumberOfLines As Integer = 0

        FP = FreeFile()
        Try
            FileOpen(FP, DateiName, OpenMode.Input)

            'Read in all lines
            NumberOfLines = 0
            Do Until EOF(FP)
                Ln(NumberOfLines) = LineInput(FP)
                NumberOfLines = NumberOfLines + 1
            Loop
            FileClose(FP)

            'and display
            If NumberOfLines < 1 Then
                MessageBox.Show("Datei ist leer")
                Exit Sub
            End If
            If NumberOfLines < 32 Then
                ' The grid always gets at least 32 rows, which also covers the 23 default rows
                ' filled by BuildGridParameter.
                NumberOfLines = 32
            End If

            BuildGridParameter(NumberOfLines)

            ' The loop runs one index past the last line read. That entry was never assigned, so
            ' Len gives 0 and the row is skipped.
            For i = 0 To NumberOfLines

                'Trennung in die Einzelbestandteile
                LengthF = Len(Ln(i))
                If LengthF > 0 Then
                    ' A limit of 3 keeps any further semicolons inside the unit field.
                    ' "Leitungswiderstand;50;50 [mOhm]" splits into name, "50" and "50 [mOhm]".
                    SplitVec = Split(Ln(i), ";", 3)
                    Feldname = SplitVec(0)
                    Value = SplitVec(1)
                    Phys = SplitVec(2)

                    'Auslesen und einspielen
                    Threading.Thread.Sleep(10)
                    dgvParameter.Rows(i).Cells(0).Value = Feldname
                    dgvParameter.Rows(i).Cells(1).Value = Value
                    dgvParameter.Rows(i).Cells(2).Value = Phys
                End If
            Next
        Catch ex As Exception
            FileClose(FP)
            MsgBox("Error reading file." + ex.Message)
        End Try

    End Sub


    Private Sub btnParamdateiSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParamdateiSpeichern.Click
        sfdParamFile.Title = "Parameter-Datei speichern"
        sfdParamFile.Filter = "Parameter Dateien (*.PAR)|*.PAR | Alle Dateien (*.*)|*.* "
        sfdParamFile.FileName = "*.par"
        If sfdParamFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            ParamFileSave(sfdParamFile.FileName)
            StatusLabel1.Text = "File saved:  " & sfdParamFile.FileName

            ' After each successful save, an empty value is written to the
            ' BatteryMonitor/Startup/Startfile setting.
            SaveSetting("BatteryMonitor", "Startup", "Startfile", "")
        End If
    End Sub

    ''' <summary>
    ''' Writes each grid row as `name;value;unit` with Print, which adds no line end itself, hence
    ''' the explicit vbNewLine. Rows whose column 2 is empty are not written at all, so the empty
    ''' padding rows from ParamFileRead are dropped. A row with an empty value cell triggers a
    ''' warning but is still written without its value field.
    ''' </summary>
    Private Sub ParamFileSave(ByVal DateiName As String)
        Dim FP As Integer
        Dim ZeilenName As String
        FP = FreeFile()
        FileOpen(FP, DateiName, OpenMode.Output)
        For ZeilenNr = 0 To dgvParameter.RowCount - 1
            ZeilenName = dgvParameter.Rows(ZeilenNr).Cells(0).Value + ";"

            'Nur Sendewerte
            If dgvParameter.Rows(ZeilenNr).Cells(1).Value IsNot Nothing Then

                'Zelle nicht leer, füllen
                ZeilenName = ZeilenName + dgvParameter.Rows(ZeilenNr).Cells(1).Value.ToString + ";"
            Else
                ' Format(ZeilenNr + 1) gives the row number as shown in the 1-based row headers.
                MsgBox("Wert " + Format(ZeilenNr + 1) + " ist leer. Bitte kontrollieren")
            End If

            'Übernahme ganze Zeile, falls Unterspalte != ""
            If dgvParameter.Rows(ZeilenNr).Cells(2).Value IsNot Nothing Then

                'Zellen in der Phys-Spalte müssen immer gefüllt sein.
                ZeilenName = ZeilenName + dgvParameter.Rows(ZeilenNr).Cells(2).Value.ToString()
                ZeilenName = ZeilenName + vbNewLine
                Print(FP, ZeilenName)
            End If

        Next
        FileClose(FP)
    End Sub

    Private Sub btnParamdateiLesen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnParamdateiLesen.Click
        Dim result As MsgBoxResult

        'Sicherheitsabfrage
        result = MsgBox("Wirklich alle Werte überschreiben? ", MsgBoxStyle.YesNo)
        ' The question comes first because reading a file rebuilds the whole parameter grid and
        ' replaces every current value.
        If result = MsgBoxResult.Yes Then

            'Dateiname erfragen
            StatusLabel1.Text = "File reading:  " & ofdParamFile.FileName
            ofdParamFile.Title = "Parameter-Datei öffnen"
            ofdParamFile.Filter = "Parameter Dateien (*.PAR)|*.PAR"
            ofdParamFile.FileName = "*.par"     'Default vorbelegen
            If ofdParamFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                ParamFileRead(ofdParamFile.FileName)
            End If
        End If
    End Sub

#End Region

    Private Sub frmStart_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The port is closed only when the comOpen flag is set.
        If comOpen Then
            Comm1.Close()
        End If
    End Sub

End Class
