<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmimmune
    Inherits PrilaRa.frmdrive

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmimmune))
        Me.SuspendLayout()
        '
        'cmdGo
        '
        Me.cmdGo.Text = "Vaccinate"
        '
        'frmimmune
        '
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmimmune"
        Me.Text = "Vaccinate Drive"
        Me.ResumeLayout(False)

    End Sub
End Class
