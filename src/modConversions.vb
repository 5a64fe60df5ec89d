' Converts between numbers and hex, binary and character strings, and between dates and Unix
' seconds, and splits or filters text. The functions share no state, and none of them calls
' another function in this module. Several of them step through a string in fixed-width chunks
' with Mid and parse hex with Val and the &H prefix.
Imports System.IO.Ports

Module modConversions
    Public Function DezToByte2(ByVal Zahl As Integer) As String
        'Zahl als 2 Byte Hex zurückgeben
        Dim ZW As String = "0" & Hex(Zahl)

        ' Keeps two hex digits and drops any higher ones: 10 gives "0A", and 300 (12C) gives "2C".
        DezToByte2 = Right(ZW, 2)
    End Function

    Public Function DezToByte4(ByVal Zahl As Integer) As String
        'Zahl als 4 Byte Hex zurückgeben
        If Zahl > 0 Then
            Dim ZW As String = "000" & Hex(Zahl)
            DezToByte4 = Right(ZW, 4)
        Else
            DezToByte4 = "0000"
        End If

    End Function

    Public Function DezLongToByte8(ByVal Zahl As Long) As String
        'Zahl als 4 Byte Hex zurückgeben
        If Zahl > 0 Then
            Dim ZW As String = "0000000" & Hex(Zahl)
            DezLongToByte8 = Right(ZW, 8)
        Else
            DezLongToByte8 = "00000000"
        End If

    End Function

    Public Function VB_CTime(ByVal dblSec As Double)
        On Error Resume Next
        Dim varTmp
        varTmp = DateSerial(1970, 1, 1)
        'Sekunden-Anzahl hinzufügen und Ergebnis übergeben
        VB_CTime = DateAdd("s", dblSec, varTmp)
    End Function

    Public Function UnixSeconds(ByVal datDatum As Date) As Long
        Return DateDiff(DateInterval.Second, DateSerial(1970, 1, 1), datDatum)
    End Function


    Public Function BinToDez(ByVal Ein As String) As Object
        Dim AA As Single = 0
        Dim I As Integer
        For I = Len(Ein) To 1 Step -1
            ' The character at position Len+1-I gets weight 2^(I-1), so the leftmost character is
            ' the most significant: "101" gives 4+0+1 = 5. A character Val cannot read counts as
            ' 0.
            AA = AA + (Val(Mid(Ein, Len(Ein) + 1 - I, 1)) * (2 ^ (I - 1)))
        Next I
        BinToDez = AA
    End Function

    Public Function HexToCsv(ByVal ein As String) As String
        Dim J As Double
        Dim CSVstring As String
        Dim W As Long
        Dim S As String
        Dim T2 As String = ""
        Dim T1 As String = ""
        If Len(ein) / 4 <> Int(Len(ein) / 4) Then T2 = "Bytelänge falsch"
        ' The loop bound Len/4 can be a fraction, so a trailing group shorter than four digits is
        ' skipped: "000A01" gives only " 10;".
        For J = 1 To (Len(ein) / 4)
            CSVstring = Mid(ein, 4 * J - 3, 4)
            W = CLng(Val("&H" & CSVstring))
            ' Str puts a leading space before a non-negative number, and every value, including
            ' the last, is followed by ";".
            S = Str(W)
            T1 &= S & ";"
        Next J
        HexToCsv = T1
    End Function

    Public Function HexToBin(ByVal Number As String) As String
        Dim B As String = ""

        HexToBin = B

    End Function

    Public Function DezToBin(ByVal Wort As Integer) As String
        Dim D As Integer
        Dim I As Integer
        Dim W, A As String
        W = ""
        D = Wort
        A = ""
        For I = 7 To 0 Step -1
            ' Subtracts powers of two from 128 down to 1 and writes 1 when the power fits: 5 gives
            ' "00000101". Only eight bits are produced, so 256 and above give "11111111" and
            ' negatives give "00000000".
            If (D - (2 ^ I)) < 0 Then
                A = A & "0"
            Else
                A = A & "1"
                D = D - (2 ^ I)
            End If
        Next I
        W = A
        DezToBin = W
    End Function

    Public Function DezAusHexWert(ByVal Zahl As String) As Long
        'Achtung: Zahl auf Bereich 8000-FFFF einschränken
        If Val(Zahl) < 0 Then
            DezAusHexWert = 65536 + Val(Zahl)
        Else
            DezAusHexWert = CLng(Val(Zahl))
        End If
    End Function

    Public Sub StringToHex(ByVal Les As String)
        Dim W As String
        Dim I As Integer
        For I = 1 To Len(Les)
            If Mid(Les, I, 1) = "<" Then
                Mid(Les, I, 1) = " "
            End If
        Next I
        Do
            If InStr(Les, ">") <> 0 Then
                W = Left(Les, InStr(Les, ">"))
                Les = Right(Les, Len(Les) - Len(W))
            Else
                Les = ""
            End If
        Loop While Len(Les) > 0
    End Sub

    Public Function StringToChr(ByVal Les As String) As String
        Dim I As Integer
        Dim TT1 As String = ""
        Dim T As String
        Dim C As String
        If Len(Les) > 0 Then
            For I = 1 To Len(Les) Step 2
                T = Mid(Les, I, 2)
                ' Each pair of hex digits becomes one character: "4142" gives "AB".
                TT1 = TT1 & Chr(CInt("&H" & T))
            Next
            C = TT1
        Else
            C = ""
        End If
        StringToChr = C

    End Function
    Public Function Dezfilter(ByVal Eingabe As String)
        'Prüft ob nur Dezimalziffern vorkommen
        Dim W1 As String
        Dim I As Integer
        Dezfilter = 0
        For I = 1 To Len(Eingabe)
            W1 = Mid(Eingabe, I, 1)
            ' Returns 0 at the first character outside "0"-"9", and an empty string gives 1.
            If (Asc(W1) < 48) Or (Asc(W1) > 57) Then Exit Function
        Next I
        Dezfilter = 1
    End Function

    Private Function TrennCR(ByVal Eingang) As String
        On Error Resume Next
        Dim EingangL, PosCRLF As Integer
        ' The return type is String, so the 0 assigned here comes back as "0" for empty input.
        TrennCR = 0
        If Eingang = "" Then Return TrennCR 'Leere ZK

        PosCRLF = InStr(Eingang, vbCrLf)
        EingangL = Len(Eingang)
        ' One-character input returns "". Otherwise the function returns the trimmed text before
        ' the first CRLF, or "" when CRLF comes first, or the whole trimmed text when there is no
        ' CRLF.
        If EingangL = 1 Then   'String "0" entfernen
            Eingang = ""
            TrennCR = ""
            Return TrennCR
        ElseIf PosCRLF = 1 Then
            TrennCR = "" 'Leere Zeichenkette
        ElseIf PosCRLF = 0 Then
            TrennCR = Trim(Eingang)
        Else
            TrennCR = Left(Eingang, PosCRLF - 1)
            TrennCR = Trim(TrennCR)
        End If
        Eingang = Right(Eingang, EingangL - PosCRLF - 1)

        Return TrennCR
    End Function

    Public Function TrennSemi(ByVal Eingang As String) As String
        On Error Resume Next
        Dim EingangL, PosSemi As Integer
        TrennSemi = 0
        ' Follows the same rules as TrennCR with ";" as the separator: "a ; b" gives "a".
        If Eingang = "" Then Return TrennSemi 'Leere ZK

        PosSemi = InStr(Eingang, ";")
        EingangL = Len(Eingang)
        If EingangL = 1 Then   'String "0" entfernen
            Eingang = ""
            TrennSemi = ""
            Return TrennSemi
        ElseIf PosSemi = 1 Then
            TrennSemi = "" 'Leere Zeichenkette
        ElseIf PosSemi = 0 Then
            TrennSemi = Trim(Eingang)
        Else
            TrennSemi = Left(Eingang, PosSemi - 1)
            TrennSemi = Trim(TrennSemi)
        End If
        Eingang = Right(Eingang, EingangL - PosSemi)

        Return TrennSemi
    End Function

    Function ClearSpace(ByVal Text As String) As String
        Dim X As String
        ' Removes only the space character, so tabs and other whitespace stay.
        X = Replace(Text, " ", "")
        Return X
    End Function

    Public Function Calc_mV(ByVal X As String) As String
        Dim Y As String
        Dim ZZ As Single
        Y = "&H" & X
        ' Divides the hex word by 1000 and shows at most two decimals: "0CE4" (3300) gives "3.3".
        ZZ = CSng(Val(Y) / 1000)
        Calc_mV = Format(ZZ, "0.##")

    End Function

    Public Function SetBitInByte(ByVal Ein As Byte, ByVal Stelle As Integer, ByVal Wert As Byte) As Byte
        Dim V3, V1, V2 As Integer
        Dim E1 As Byte = 0
        ' Stelle 1 is the lowest bit, and both checks only show a warning before carrying on.
        If Stelle < 1 Then MsgBox("Stelle muss 1 ... 8 sein")
        ' Nothing for a Byte is 0, so this check accepts exactly 0 and 1.
        If (Wert <> Nothing) And (Wert <> 1) Then MsgBox("Wert darf nur  0 oder 1 sein")
        ' Wert 1 ORs the bit in, and any other value clears it with the inverted mask: Ein 7,
        ' Stelle 1, Wert 0 gives 7 And 254 = 6.
        If Wert = 1 Then
            V2 = CInt(2 ^ (Stelle - 1))
            E1 = CByte(Ein Or V2)
        Else
            V1 = CInt(2 ^ (Stelle - 1))
            V3 = 255 - V1
            E1 = CByte(Ein And V3)
        End If
        Return E1
    End Function

End Module
