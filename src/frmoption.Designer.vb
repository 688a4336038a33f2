<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmoption
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLog = New System.Windows.Forms.Label()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.chkScanner = New System.Windows.Forms.CheckBox()
        Me.txtScanner = New System.Windows.Forms.TextBox()
        Me.lblMinutes = New System.Windows.Forms.Label()
        Me.nudMinutes = New System.Windows.Forms.NumericUpDown()
        Me.chkStart = New System.Windows.Forms.CheckBox()
        Me.chkAutoPlay = New System.Windows.Forms.CheckBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLog
        '
        Me.lblLog.Location = New System.Drawing.Point(12, 15)
        Me.lblLog.Name = "lblLog"
        Me.lblLog.Size = New System.Drawing.Size(90, 13)
        Me.lblLog.Text = "Log folder:"
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(108, 12)
        Me.txtLog.Name = "txtLog"
        Me.txtLog.Size = New System.Drawing.Size(200, 20)
        '
        'chkScanner
        '
        Me.chkScanner.Location = New System.Drawing.Point(12, 40)
        Me.chkScanner.Name = "chkScanner"
        Me.chkScanner.Size = New System.Drawing.Size(120, 17)
        Me.chkScanner.Text = "Use virus scanner:"
        '
        'txtScanner
        '
        Me.txtScanner.Location = New System.Drawing.Point(138, 38)
        Me.txtScanner.Name = "txtScanner"
        Me.txtScanner.Size = New System.Drawing.Size(170, 20)
        '
        'lblMinutes
        '
        Me.lblMinutes.Location = New System.Drawing.Point(12, 67)
        Me.lblMinutes.Name = "lblMinutes"
        Me.lblMinutes.Size = New System.Drawing.Size(200, 13)
        Me.lblMinutes.Text = "Free memory every (minutes, 0 = off):"
        '
        'nudMinutes
        '
        Me.nudMinutes.Location = New System.Drawing.Point(218, 64)
        Me.nudMinutes.Name = "nudMinutes"
        Me.nudMinutes.Size = New System.Drawing.Size(90, 20)
        '
        'chkStart
        '
        Me.chkStart.Location = New System.Drawing.Point(12, 92)
        Me.chkStart.Name = "chkStart"
        Me.chkStart.Size = New System.Drawing.Size(200, 17)
        Me.chkStart.Text = "Start with Windows"
        '
        'chkAutoPlay
        '
        Me.chkAutoPlay.Location = New System.Drawing.Point(12, 115)
        Me.chkAutoPlay.Name = "chkAutoPlay"
        Me.chkAutoPlay.Size = New System.Drawing.Size(200, 17)
        Me.chkAutoPlay.Text = "AutoPlay on"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(233, 138)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.Text = "Save"
        '
        'frmoption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 173)
        Me.Controls.Add(Me.lblLog)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.chkScanner)
        Me.Controls.Add(Me.txtScanner)
        Me.Controls.Add(Me.lblMinutes)
        Me.Controls.Add(Me.nudMinutes)
        Me.Controls.Add(Me.chkStart)
        Me.Controls.Add(Me.chkAutoPlay)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmoption"
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLog As System.Windows.Forms.Label
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents chkScanner As System.Windows.Forms.CheckBox
    Friend WithEvents txtScanner As System.Windows.Forms.TextBox
    Friend WithEvents lblMinutes As System.Windows.Forms.Label
    Friend WithEvents nudMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkStart As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoPlay As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
End Class
