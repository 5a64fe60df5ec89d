' The designer half of the start form declares the labels, text boxes, buttons, grid and up-down
' controls as WithEvents fields, and the constructor builds them through InitializeComponent.
' Dispose releases the component container before the base form, and four plain fields at the end
' hold per-form state.
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmStart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first so that every control field below is assigned before
    ''' anything uses it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' With Try/Finally, MyBase.Dispose still runs if disposing the container throws.
        Try
            ' Components are released only when disposing is True, and not on a finalizer pass.
            ' The Nothing check covers a form with no designer components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, Handles clauses can bind to these controls. Assigning a new control to a
    ''' field moves its event hookups to that control.
    ''' </summary>
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lblVoltMax As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents lblSpannung As System.Windows.Forms.Label
    Friend WithEvents lblStrom As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEingabeConfig As System.Windows.Forms.Button
    Friend WithEvents txtCellProBal As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtStromGesamt As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtSpannungGesamt As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtAnzGesamt As System.Windows.Forms.TextBox
    Friend WithEvents txtAnzModule As System.Windows.Forms.TextBox
    Friend WithEvents txtAnzZellen As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dgrCellVolt As System.Windows.Forms.DataGridView
    Friend WithEvents btnTabVoll As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents udObere As System.Windows.Forms.NumericUpDown
    Friend WithEvents udUntere As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label

    ''' <summary>
    ''' These Dim fields are Private and start as False, DateTime.MinValue and 0 until they are
    ''' assigned.
    ''' </summary>
    Dim comOpen As Boolean
    Dim mStartTime As DateTime
    Dim mFileNr As Integer
    Dim mLogFileNr As Integer
End Class
