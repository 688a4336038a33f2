''' <summary>
''' Settings window: Load copies the saved settings, the Run-key entry and the AutoPlay policy into
''' its controls, and Save writes them all back and closes. The AutoPlay policy lives under
''' HKEY_LOCAL_MACHINE, so it is written only when the box changed, and a failure is shown as a
''' message instead of stopping the save.
''' </summary>
Public Class frmoption

    Private Sub frmoption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtLog.Text = My.Settings.LogPath
        chkScanner.Checked = My.Settings.UseVirusScanner
        txtScanner.Text = My.Settings.ScannerPath
        nudMinutes.Value = My.Settings.SchedMinutes
        chkStart.Checked = OnStart()
        chkAutoPlay.Checked = AutoPlay()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        My.Settings.LogPath = txtLog.Text
        My.Settings.UseVirusScanner = chkScanner.Checked
        My.Settings.ScannerPath = txtScanner.Text
        My.Settings.SchedMinutes = nudMinutes.Value
        My.Settings.Save()
        If chkStart.Checked Then
            My.Computer.Registry.CurrentUser.CreateSubKey(RunKey).SetValue(Application.ProductName, Application.ExecutablePath)
        Else
            ' False makes a missing value no error.
            My.Computer.Registry.CurrentUser.CreateSubKey(RunKey).DeleteValue(Application.ProductName, False)
        End If
        If chkAutoPlay.Checked <> AutoPlay() Then
            Try
                AutoRun(chkAutoPlay.Checked)
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation, "Privilege Required")
            End Try
        End If
        Me.Close()
    End Sub
End Class
