' Handles Modbus RTU framing over frmStart.Comm1. A request is a hex string that gets a CRC-16
' appended and is then written to the port as bytes. A reply is read through frmStart.ReceiveBytes
' into lblReceive_Direct and checked against its own CRC. MB_SchreibLes is the usual path: it
' clears the label, calls MB_WriteRTU (CalcCRC, then MB_BytesSend) and then calls MB_DataRec.
Imports System.Threading
Imports System.IO.Ports

Module modModbusCommon
    Public Const MAXCOUNT As Integer = 32
    Public Const BYTECOUNT As Integer = 200
    Public Const PARACOUNT As Integer = 32 'max 32 Devices
    Public CancelSend As Integer

    Public Function MB_Check(ByVal Data As String) As Integer
        Dim i As Integer = 0
        Dim startTime As Date
        Dim Timer_1 As Long
        Dim CRCStringCalced As String
        CRCStringCalced = CalcCRC(Data)

        Dim MBText As String = Data & CRCStringCalced

        MB_BytesSend(MBText)
        startTime = Now()
        Do
            ' Polls until DateDiff reports one second and returns 1 as soon as bytes have arrived
            ' and been read, or 0 if none came.
            Timer_1 = DateDiff(DateInterval.Second, startTime, Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

            If frmStart.Comm1.BytesToRead > 0 Then
                frmStart.ReceiveBytes()
                i += 1
                Exit Do
            End If
        Loop While Timer_1 < 1
        Return i
    End Function

    Public Sub MB_BytesSend(ByVal Data As String)
        Dim ToSend As Integer
        Dim u1 As Integer
        Dim ToSendNumber As String

        ToSend = CInt(Len(Data) / 2)
        Dim OutBuf1(ToSend - 1) As Byte
        ' Emptying both buffers first means the next read sees only the answer to this request.
        frmStart.Comm1.DiscardInBuffer()
        frmStart.Comm1.DiscardOutBuffer()
        'Byte-weise ZK einspeichern>OutBuf1>senden
        For u1 = 1 To ToSend
            ' Each pair of hex characters becomes one byte: "0104" sends 01, then 04.
            ToSendNumber = "&H" + Mid(Data, 2 * u1 - 1, 2)
            OutBuf1(u1 - 1) = CByte(Val(ToSendNumber))

        Next u1

        frmStart.txtTermSend.Text += Data & vbCrLf

        frmStart.Comm1.Write(OutBuf1, 0, ToSend)


    End Sub

    Public Function MB_DataRec(ByRef Fehl As Integer, ByVal anzahl As Integer) As String
        Try
            Dim StrLen As Long
            Dim NCRCRec As Byte() 'als Byte entsprechend des WIN7-CRC Verfahrens
            Dim CRCStringRecieved As String
            Dim CRCStringCalced As String
            Dim a As Double
            ' Fehl ends as 1 when no reply arrives or an error is caught, as 2 when the CRC does
            ' not match and as 0 when it matches.
            Fehl = 1
            anzahl = 0
            MB_DataRec = ""
            frmStart.ReceiveBytes()
            If (frmStart.lblReceive_Direct.Text.Length > 0) Then
                MB_DataRec = frmStart.lblReceive_Direct.Text
            Else
                MsgBox("Keine Antwort ...", , "Anfrageantwort")
                Exit Function
            End If
            ' The last four characters are the received CRC, and every byte before them is
            ' checked; the array has one spare element that CRC does not read.
            CRCStringRecieved = Right(MB_DataRec, 4)
            StrLen = Len(MB_DataRec) - 4
            ReDim NCRCRec(StrLen / 2)
            For a = 0 To (StrLen / 2) - 1
                NCRCRec(a) = CByte("&H" & Mid(MB_DataRec, 2 * a + 1, 2))
            Next a
            CRCStringCalced = CRC(NCRCRec, StrLen / 2)
            If CRCStringRecieved <> CRCStringCalced Then Fehl = 2 Else Fehl = 0

        Catch ex As Exception
            MB_DataRec = ""
            MsgBox("Error MB_DataRec: " & ex.Message)
        End Try

    End Function

    Public Sub MB_DataSelect(ByVal Data As Object, _
                                ByRef Adr As Object, _
                                ByRef Stat As Object, _
                                ByRef channel As Object, _
                                ByRef AD1 As Object, _
                                ByRef AD2 As Object, _
                                ByRef AD3 As Object, _
                                ByRef CRC As Object)
        Adr = Left(CStr(Data), 2)
        Stat = Mid(CStr(Data), 3, 2)
        ' Two-byte fields come low byte first, so their halves are swapped: characters 5-8 "3412"
        ' give channel "1234".
        channel = Mid(CStr(Data), 7, 2) & Mid(CStr(Data), 5, 2)
        AD1 = Mid(CStr(Data), 11, 2) & Mid(CStr(Data), 9, 2)
        AD2 = Mid(CStr(Data), 15, 2) & Mid(CStr(Data), 13, 2)
        AD3 = Mid(CStr(Data), 19, 2) & Mid(CStr(Data), 17, 2)
        CRC = Mid(CStr(Data), 21, 2)

    End Sub


    Function CRC(ByVal buf() As Byte, ByVal BufLen As Integer) As Object
        Dim CRCByte As Long, I, J, F As Integer
        Try
            ' This is the Modbus CRC-16: it starts at FFFF, XORs each byte in and shifts eight
            ' times per byte, XORing with A001 whenever a 1 bit falls out.
            CRCByte = 65535
            For I = 0 To BufLen - 1
                CRCByte = CRCByte Xor buf(I)
                For J = 0 To 7
                    F = CInt(CRCByte And 1)
                    ' Clearing bit 0 before halving makes the division exact, and the mask keeps
                    ' 15 bits, which gives a logical shift right by one.
                    CRCByte = CLng((CRCByte And 65534) / 2) And 32767
                    If (F > 0) Then
                        CRCByte = CRCByte Xor &HA001&
                    End If
                Next J
            Next I
            CRC = Right(Hex(CRCByte), 4)
            ' Pads to four digits and swaps the bytes so the low byte goes first: A84 becomes
            ' "0A84", then "840A".
            CRC = Right("00" + CRC, 4)
            CRC = Right(CRC, 2) + Left(CRC, 2)
        Catch ex As Exception
            CRC = ""
            MsgBox("Error CRC: " & ex.Message)
        End Try
    End Function

    Public Function CalcCRC(ByVal Data As String) As String
        '4 Byte Check, vorne inkl. SlaveAdr, hinten 4*Byte
        Dim CRCLen As Integer 'WIN7
        Dim NCRCSend() As Byte 'WIN7
        Dim I As Double
        Dim CRCStringCalced As String
        CRCLen = Len(Data)
        ReDim NCRCSend(CRCLen / 2)
        For I = 0 To (CRCLen / 2) - 1
            NCRCSend(I) = CByte("&H" & Mid(Data, 2 * I + 1, 2))
        Next I
        CRCStringCalced = CRC(NCRCSend, CRCLen / 2)
        Return CRCStringCalced
    End Function

    Public Sub MB_SchreibLes(ByVal MBString)

        Dim Fehl, Anzahl As Integer
        Dim MBRec As String
        Fehl = 0
        ' Clearing the label keeps an old reply from being read as this one. Callers read the
        ' reply from the label, since neither it nor Fehl is returned.
        frmStart.lblReceive_Direct.Text = ""
        MB_WriteRTU(MBString)
        MBRec = MB_DataRec(Fehl, Anzahl)

    End Sub

    Public Sub MB_WriteRTU(ByVal Kette As String)

        Dim CRCString As String

        ' A string with an odd length cannot be split into whole bytes, so nothing is sent.
        If Len(Kette) / 2 <> Int(Len(Kette) / 2) Then
            MsgBox("Ungerade Anzahl Zeichen! Abbruch!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        CRCString = CalcCRC(Kette)
        Kette = Kette & CRCString
        MB_BytesSend(Kette)
    End Sub

End Module
