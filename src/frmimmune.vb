''' <summary>
''' Vaccinates a drive: it cleans the drive, then creates a read-only, hidden system folder named
''' autorun.inf unless one already exists.
''' </summary>
Public Class frmimmune

    ' A folder named autorun.inf keeps any autorun.inf file from being written.
    Protected Overrides Function DriveJob(ByVal sDrive As String) As String
        ' Runs first so that an autorun.inf file is gone, since it would otherwise make
        ' CreateDirectory fail.
        CleanDrive(sDrive)
        Dim sVaccine As String = IO.Path.Combine(sDrive, "autorun.inf")
        If IO.Directory.Exists(sVaccine) Then Return sDrive & " is already vaccinated."
        IO.Directory.CreateDirectory(sVaccine).Attributes = IO.FileAttributes.Directory Or IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.System
        Return sDrive & " has been vaccinated."
    End Function
End Class
