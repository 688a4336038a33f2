''' <summary>
''' Detects an earlier running copy by holding a byte-range lock on a temp file named after the
''' process, kept open in fInstance so the lock stays held. modmain holds the flags clsdevice reads,
''' the log writer, registry access for the Run entry and the AutoPlay policy, and the cleaning
''' path: CleanDrive reads autorun.inf, removes each program it names through DeleteThreat, then
''' removes the file itself. ReadConfig must run before FirstRun, since it latches the saved flag
''' and clears it.
''' </summary>
Module App
    Dim fInstance As IO.FileStream

    ' The first process of this program's name locks a file of that name: Mono names other Mono
    ' processes after the runtime, so their names can't be compared.
    Function PrevInstance() As Boolean
        If fInstance IsNot Nothing Then Return False
        fInstance = New IO.FileStream(IO.Path.Combine(IO.Path.GetTempPath, Process.GetCurrentProcess.ProcessName & ".instance"), IO.FileMode.OpenOrCreate)
        Try
            ' Lock throws IOException when another process holds byte 0, which marks an earlier
            ' instance.
            fInstance.Lock(0, 1)
        Catch ex As IO.IOException
            Return True
        End Try
        Return False
    End Function
End Module

Module modmain
    Public cProtect As Boolean
    Public DevNotify As Boolean
    Public TrayClick As Boolean
    Public DeviceListener As New clsdevice
    Public Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Const PolicyKey As String = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Policies\Explorer"
    Dim bFirstRun As Boolean

    Sub jLog(ByVal sText As String)
        IO.File.AppendAllText(IO.Path.Combine(My.Settings.LogPath, My.Application.Info.AssemblyName & ".log"), Now & " " & sText & vbCrLf)
    End Sub

    ' Mono gives no system folder: there the filesystem root.
    Function WinDrive() As String
        If Environment.SystemDirectory.Length = 0 Then Return "/"
        Return IO.Path.GetPathRoot(Environment.SystemDirectory)
    End Function

    Sub ReadConfig()
        bFirstRun = My.Settings.FirstRun
        My.Settings.FirstRun = False
        My.Settings.Save()
    End Sub

    Function FirstRun() As Boolean
        Return bFirstRun
    End Function

    Function OnStart() As Boolean
        Return My.Computer.Registry.CurrentUser.CreateSubKey(RunKey).GetValue(Application.ProductName) IsNot Nothing
    End Function

    Function AutoPlay() As Boolean
        ' Any value other than 255, including the default 0 for a missing value, counts as
        ' AutoPlay on.
        Return My.Computer.Registry.GetValue(PolicyKey, "NoDriveTypeAutoRun", 0) <> 255
    End Function

    ' 255 turns AutoPlay off for every drive type; 145 is Windows' default.
    Sub AutoRun(ByVal bEnable As Boolean)
        My.Computer.Registry.SetValue(PolicyKey, "NoDriveTypeAutoRun", If(bEnable, 145, 255))
    End Sub

    Function IsAdmin() As Boolean
        Return New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent).IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)
    End Function

    ' Deletes the programs that autorun.inf starts, then itself; returns how many files went.
    Function CleanDrive(ByVal sDrive As String) As Integer
        Dim sInf As String = IO.Path.Combine(sDrive, "autorun.inf")
        Dim iThreats As Integer
        ' File.Exists is false for a folder, so a vaccine folder named autorun.inf yields 0 and
        ' stays.
        If Not IO.File.Exists(sInf) Then Return 0
        For Each sLine As String In IO.File.ReadAllLines(sInf)
            ' Group 2 keeps the first token up to a quote or blank, so arguments are dropped:
            ' shell\open\command="c.com" /s gives c.com, and shellexecute=sub\b.exe -x gives
            ' sub\b.exe. Lines such as icon= never match.
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(sLine, "^\s*(open|shellexecute|shell\\.*\\command)\s*=\s*""?([^""\s]+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' Only targets that existed and were deleted are counted.
            If m.Success AndAlso DeleteThreat(IO.Path.Combine(sDrive, m.Groups(2).Value)) Then iThreats += 1
        Next
        If DeleteThreat(sInf) Then iThreats += 1
        Return iThreats
    End Function

    Function DeleteThreat(ByVal sFile As String) As Boolean
        If Not IO.File.Exists(sFile) Then Return False
        ' Clearing read-only and other attributes first lets the delete succeed.
        IO.File.SetAttributes(sFile, IO.FileAttributes.Normal)
        IO.File.Delete(sFile)
        jLog("Threat Deleted: " & sFile)
        Return True
    End Function

    Sub StopAutorun()
        For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives
            If d.IsReady AndAlso d.DriveType = IO.DriveType.Removable Then CleanDrive(d.Name)
        Next
    End Sub

    Sub MsgBalloon(ByVal sText As String, ByVal sTitle As String, ByVal tIcon As ToolTipIcon)
        With frmmain.Tray
            .BalloonTipText = sText
            .BalloonTipTitle = sTitle
            .BalloonTipIcon = tIcon
            .ShowBalloonTip(5000)
        End With
    End Sub

    Sub ManageMemory()
        Dim lBefore As Long = GC.GetTotalMemory(False)
        ' Heap size before minus after a forced collection, so it can be negative.
        jLog("Memory Freed: " & (lBefore - GC.GetTotalMemory(True)) & " bytes")
    End Sub
End Module
