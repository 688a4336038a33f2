<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmunhide
    Inherits PrilaRa.frmdrive

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'cmdGo
        '
        Me.cmdGo.Text = "Unhide"
        '
        'frmunhide
        '
        Me.Name = "frmunhide"
        Me.Text = "Unhide Files and Folders"
        Me.ResumeLayout(False)

    End Sub
End Class
