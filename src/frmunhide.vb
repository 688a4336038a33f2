''' <summary>
''' Walks every file and folder on the drive recursively, clears the Hidden and System bits from
''' each entry that carries either, and reports how many entries changed.
''' </summary>
Public Class frmunhide

    Protected Overrides Function DriveJob(ByVal sDrive As String) As String
        Dim iCount As Integer
        Dim aHidden As IO.FileAttributes = IO.FileAttributes.Hidden Or IO.FileAttributes.System
        For Each sItem As String In IO.Directory.GetFileSystemEntries(sDrive, "*", IO.SearchOption.AllDirectories)
            Dim a As IO.FileAttributes = IO.File.GetAttributes(sItem)
            If (a And aHidden) <> 0 Then
                IO.File.SetAttributes(sItem, a And Not aHidden)
                iCount += 1
            End If
        Next
        Return iCount & " file(s) and folder(s) unhidden on " & sDrive
    End Function
End Class
