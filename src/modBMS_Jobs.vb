' Builds Modbus RTU read requests and decodes the replies into frmStart. Each request is the slave
' address as two hex digits, function 04, a four-digit start register and a four-digit register
' count. MB_SchreibLes adds the CRC, sends the request and leaves the reply as hex text in
' lblReceive_Direct. ReadVoltStatus only sends, so ShowVolt must run after it to fill the cell
' voltage grid.
Imports System.IO.Ports
Module modBMS_Jobs
    Public Function ReadRelaisStatus(ByVal Slave As Integer) As Integer
        Dim ZW As String
        Dim ResultZw As Integer
        Dim Cmd1 As String = "0028"
        Dim sSlaveAdr As String = Format(Hex(Slave), "")
        sSlaveAdr = Right("00" & sSlaveAdr, 2)
        Dim MB As String = sSlaveAdr & "04" & Cmd1 & "0001"
        MB_SchreibLes(MB)
        ' Characters 7-10 come after the address, function and byte count, so they hold the first
        ' register.
        ZW = Mid(frmStart.lblReceive_Direct.Text, 7, 4)
        ResultZw = CInt(Val("&H" & ZW))
        Return ResultZw
    End Function

    Public Sub ReadVoltStatus(ByVal Slave As Integer)
        Dim MB As String
        Dim Cmd1 As String = "0065"
        Dim AnzAll As Integer
        Dim AnzAllHex, sSlaveAdr As String
        Dim AnzZellen As Integer = CInt(Val(frmStart.txtAnzZellen.Text))
        Dim AnzModule As Integer = CInt(Val(frmStart.txtAnzModule.Text))
        AnzAll = (AnzZellen * AnzModule)
        AnzAllHex = "000" & Hex(AnzAll)
        AnzAllHex = Right(AnzAllHex, 4)


        sSlaveAdr = Format(Hex(Slave), "")
        sSlaveAdr = Right("00" & sSlaveAdr, 2)

        MB = sSlaveAdr & "04"
        MB &= Cmd1
        MB &= AnzAllHex
        MB_SchreibLes(MB)
    End Sub

    Public Sub ShowVolt()
        Dim ZW As String
        ZW = frmStart.lblReceive_Direct.Text
        If ZW = "" Then
            MsgBox("Keine Antwort")
            Exit Sub
        End If
        Dim I As Integer
        Dim ZZ As String
        Dim TeilST As String
        Dim T1, T2 As Integer
        Dim ByteCount As Integer = CInt(Val("&H" & Mid(ZW, 5, 2)))
        Dim ZW1 As String = Left(ZW, Len(ZW) - 4)
        ' ZW1 is the reply without its 6 header characters and its 4 CRC characters.
        ZW1 = Right(ZW1, Len(ZW1) - 6)
        If ByteCount > 192 Then ByteCount = 192

        T1 = frmStart.dgrCellVolt.RowCount
        T2 = frmStart.dgrCellVolt.ColumnCount
        I = 1
        For J = 0 To T1 - 1
            For K = 1 To T2

                ' This is where register J*T2+K-1 starts: with 4 columns, J=1 and K=2 give 21, so
                ' the register is characters 21-24.
                I = (4 * J * T2) + (4 * K) - 3
                TeilST = Mid(ZW1, I, 4)
                ZZ = Calc_mV(TeilST)
                frmStart.dgrCellVolt.Rows(J).Cells(K - 1).Value = ZZ
            Next K
        Next J
    End Sub

    Public Sub ShowCellStatus()
        Dim MB As String

        ' Requests slave 01, function 04, start 012D, count 0010 (16 registers).
        MB = "0104012D0010"
        MB_SchreibLes(MB)

    End Sub


End Module
