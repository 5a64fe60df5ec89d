''' <summary>
''' Shows the application's version when loaded and closes when OK is clicked.
''' </summary>
Public Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The minor number is padded to two digits, so version 1.5 shows " Version 1.05".
        lblVersion.Text = String.Format(" Version {0}.{1:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
