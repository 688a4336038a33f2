<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdrive
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboDrive = New System.Windows.Forms.ComboBox()
        Me.cmdGo = New System.Windows.Forms.Button()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboDrive
        '
        Me.cboDrive.Location = New System.Drawing.Point(12, 12)
        Me.cboDrive.Name = "cboDrive"
        Me.cboDrive.Size = New System.Drawing.Size(180, 21)
        '
        'cmdGo
        '
        Me.cmdGo.Location = New System.Drawing.Point(198, 11)
        Me.cmdGo.Name = "cmdGo"
        Me.cmdGo.Size = New System.Drawing.Size(75, 23)
        Me.cmdGo.Text = "Scan"
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(12, 42)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(261, 36)
        '
        'frmdrive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(285, 87)
        Me.Controls.Add(Me.cboDrive)
        Me.Controls.Add(Me.cmdGo)
        Me.Controls.Add(Me.lblResult)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmdrive"
        Me.Text = "Scan Drive"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboDrive As System.Windows.Forms.ComboBox
    Friend WithEvents cmdGo As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
End Class
