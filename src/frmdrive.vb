' frmimmune and frmunhide share this window and override DriveJob.
Public Class frmdrive

    Private Sub frmdrive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives
            ' Only ready removable drives are listed, but cmdGo reads the combo's text, so a typed
            ' path works too.
            If d.IsReady AndAlso d.DriveType = IO.DriveType.Removable Then cboDrive.Items.Add(d.Name)
        Next
    End Sub

    Private Sub cmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGo.Click
        If cboDrive.Text.Length = 0 Then
            lblResult.Text = "Please choose a drive."
        Else
            lblResult.Text = DriveJob(cboDrive.Text)
        End If
    End Sub

    ''' <summary>
    ''' Base job: cleans the drive and words the count. The subclass windows replace it, and cmdGo
    ''' shows whatever string it returns.
    ''' </summary>
    Protected Overridable Function DriveJob(ByVal sDrive As String) As String
        Dim iThreats As Integer = CleanDrive(sDrive)
        If iThreats = 0 Then Return "No threat found on " & sDrive
        Return iThreats & " threat(s) removed from " & sDrive
    End Function
End Class
