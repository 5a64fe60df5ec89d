<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAscii
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtEingabe = New System.Windows.Forms.TextBox
        Me.txtAusgabe = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtEingabe
        '
        Me.txtEingabe.Location = New System.Drawing.Point(12, 12)
        Me.txtEingabe.Name = "txtEingabe"
        Me.txtEingabe.Size = New System.Drawing.Size(150, 20)
        '
        'txtAusgabe
        '
        Me.txtAusgabe.Location = New System.Drawing.Point(172, 12)
        Me.txtAusgabe.Multiline = True
        Me.txtAusgabe.Name = "txtAusgabe"
        Me.txtAusgabe.ReadOnly = True
        Me.txtAusgabe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAusgabe.Size = New System.Drawing.Size(200, 240)
        '
        'frmAscii
        '
        Me.ClientSize = New System.Drawing.Size(384, 264)
        Me.Controls.Add(Me.txtEingabe)
        Me.Controls.Add(Me.txtAusgabe)
        Me.Name = "frmAscii"
        Me.Text = "ASCII"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents txtEingabe As System.Windows.Forms.TextBox
    Friend WithEvents txtAusgabe As System.Windows.Forms.TextBox
End Class
