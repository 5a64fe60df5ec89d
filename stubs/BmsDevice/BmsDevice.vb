' Stand-in for the battery-management units (CMC 1 to 4), a device that cannot be had here.
' It answers Modbus RTU on the device end of a socat pseudo-terminal pair, computed from a
' register image: function 04 reads registers, function 16 writes them, others get exception 01.
' Usage: mono BmsDevice.exe PORT [REGISTERFILE] [ADDRESSES]
'   REGISTERFILE: one "register value" pair a line, register in hex, value in decimal, # comments
'   ADDRESSES: the slave addresses answered, comma-separated (default 1); the others stay silent.
Imports System.Collections.Generic
Imports System.IO.Ports

Module BmsDevice
    Private ReadOnly Registers(65535) As Integer

    Sub Main(ByVal args() As String)
        Dim RegisterFile As String = If(args.Length > 1, args(1), "bms_registers.txt")
        Dim Addresses() As String = If(args.Length > 2, args(2), "1").Split(","c)
        For Each Line As String In IO.File.ReadAllLines(RegisterFile)
            Dim Parts() As String = Line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length >= 2 AndAlso Not Parts(0).StartsWith("#") Then
                Registers(Convert.ToInt32(Parts(0), 16)) = CInt(Parts(1))
            End If
        Next

        Dim Port As New SerialPort(args(0), 19200, Parity.None, 8, StopBits.One)
        Port.Open()
        Dim Frame As New List(Of Byte)
        Do
            If Port.BytesToRead > 0 Then
                Do While Port.BytesToRead > 0
                    Frame.Add(CByte(Port.ReadByte()))
                Loop
            ElseIf Frame.Count > 0 Then
                ' A frame ends after a short silence.
                Dim Answer() As Byte = Reply(Frame.ToArray(), Addresses)
                If Answer IsNot Nothing Then Port.Write(Answer, 0, Answer.Length)
                Frame.Clear()
            End If
            Threading.Thread.Sleep(30)
        Loop
    End Sub

    Function Reply(ByVal Frame() As Byte, ByVal Addresses() As String) As Byte()
        If Frame.Length < 8 OrElse Crc(Frame, Frame.Length - 2) <> Frame(Frame.Length - 2) + 256 * Frame(Frame.Length - 1) Then Return Nothing
        If Array.IndexOf(Addresses, CStr(Frame(0))) < 0 Then Return Nothing
        Dim Start As Integer = Frame(2) * 256 + Frame(3)
        Dim Count As Integer = Frame(4) * 256 + Frame(5)
        Dim Answer As New List(Of Byte) From {Frame(0), Frame(1)}
        Try
            Select Case Frame(1)
                Case 4
                    Answer.Add(CByte(2 * Count))
                    For Register As Integer = Start To Start + Count - 1
                        Answer.Add(CByte(Registers(Register) >> 8))
                        Answer.Add(CByte(Registers(Register) And 255))
                    Next
                Case 16
                    For Index As Integer = 0 To Count - 1
                        Registers(Start + Index) = Frame(7 + 2 * Index) * 256 + Frame(8 + 2 * Index)
                    Next
                    ' The relay command register switches the relays, whose state the unit reports.
                    If Start <= &H2A AndAlso &H2A < Start + Count Then Registers(&H28) = Registers(&H2A)
                    Answer.AddRange(New Byte() {Frame(2), Frame(3), Frame(4), Frame(5)})
                Case Else
                    Answer(1) = CByte(Frame(1) Or &H80)
                    Answer.Add(1)
            End Select
        Catch ex As IndexOutOfRangeException
            Return Nothing
        End Try
        Dim Check As Integer = Crc(Answer.ToArray(), Answer.Count)
        Answer.Add(CByte(Check And 255))
        Answer.Add(CByte(Check >> 8))
        Return Answer.ToArray()
    End Function

    ' Modbus CRC-16: start FFFF, reflected polynomial A001, sent low byte first.
    Function Crc(ByVal Data() As Byte, ByVal Length As Integer) As Integer
        Dim Value As Integer = &HFFFF
        For Index As Integer = 0 To Length - 1
            Value = Value Xor Data(Index)
            For Bit As Integer = 1 To 8
                If (Value And 1) = 1 Then
                    Value = (Value >> 1) Xor &HA001
                Else
                    Value >>= 1
                End If
            Next
        Next
        Return Value
    End Function
End Module
