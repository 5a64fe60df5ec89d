Public Class frmAscii

    Private Sub txtEingabe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEingabe.TextChanged
        Dim Zeichen As Char
        Dim Ausgabe As String = ""

        ' One line per typed character: the character, its decimal and its hex value.
        For Each Zeichen In txtEingabe.Text
            Ausgabe &= Zeichen & vbTab & AscW(Zeichen) & vbTab & DezToByte2(AscW(Zeichen)) & vbCrLf
        Next
        txtAusgabe.Text = Ausgabe
    End Sub
End Class
