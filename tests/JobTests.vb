Imports System.Reflection
Imports System.Runtime.InteropServices
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test has its own log and working folder, where "E:\" stands for drive E:.
Public Class JobTests
    ''' <summary>
    ''' The trailing "/" lets sDir &amp; name form a path directly, as in sDir &amp; "autorun.inf".
    ''' </summary>
    ReadOnly sDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName & "/"

    Sub New()
        ' Relative paths such as "E:\" and "scan.sh" land in this folder, and LogText sees only
        ' this test's log.
        Settings.LogPath = sDir
        Environment.CurrentDirectory = sDir
    End Sub

    Function Main() As frmmain
        Forms.frmmain.Show()
        Return Forms.frmmain
    End Function

    Function LogText() As String
        Return String.Concat(IO.Directory.GetFiles(sDir, "*.log").Select(AddressOf IO.File.ReadAllText))
    End Function

    Sub MakeDrive(ByVal sDrive As String, ByVal sInf As String, ByVal ParamArray sFiles() As String)
        ' The sub folder is always made so entries like "sub/.b" have a parent folder.
        IO.Directory.CreateDirectory(IO.Path.Combine(sDrive, "sub"))
        IO.File.WriteAllText(IO.Path.Combine(sDrive, "autorun.inf"), sInf)
        For Each s As String In sFiles
            IO.File.WriteAllText(IO.Path.Combine(sDrive, s), "")
        Next
    End Sub

    ''' <summary>Hands WM_DEVICECHANGE about drive E: to frmmain's window, as Windows sends it.</summary>
    Sub DeviceChange(ByVal iEvent As Integer)
        ' 20 bytes hold the volume header. Devicetype 2 goes at offset 4 and unit mask 16 (bit 4)
        ' at offset 12, which clsdevice turns into E:\.
        Dim p As IntPtr = Marshal.AllocHGlobal(20)
        Marshal.WriteInt32(p, 4, 2)
        Marshal.WriteInt32(p, 12, 16)
        Dim tMsg As Type = GetType(NativeWindow).Assembly.GetType("System.Windows.Forms.Msg")
        ' Invokes NativeWindow's non-public static WndProc with frmmain's handle and the
        ' WM_DEVICECHANGE Msg value, so the message is dispatched as a real one would be.
        GetType(NativeWindow).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {Main.Handle, [Enum].ToObject(tMsg, &H219), New IntPtr(iEvent), p})
        Marshal.FreeHGlobal(p)
    End Sub

    Sub Raise(ByVal o As Object, ByVal sMethod As String, ByVal e As EventArgs)
        o.GetType.GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, {e})
    End Sub

    <Fact>
    Public Sub StartLogsSessionAndDisablesAutoPlayOnFirstRunOnly()
        ' Dropping the default instance makes Main build a new form whose Load sees FirstRun True.
        ' AutoRun(True) lets the test see the form turn AutoPlay off.
        Forms.frmmain = Nothing
        Settings.FirstRun = True
        AutoRun(True)
        Dim f As frmmain = Main()
        Assert.Contains("Status: Running", f.Tray.Text)
        Assert.EndsWith(" Activated", f.Tray.BalloonTipTitle)
        Assert.False(AutoPlay())
        Assert.Matches("Session Begin\*+\r\n.* First Run: True\r\n(.*\r\n){3}.* Autoplay Disabled", LogText)
        Forms.frmmain = Nothing
        Main()
        Assert.Contains("First Run: False", LogText)
    End Sub

    <Fact>
    Public Sub DriveArrivalCleansDriveWhileProtectedAndNotifiesWhenAsked()
        Dim f As frmmain = Main()
        MakeDrive("E:\", "[autorun]" & vbLf & "open=worm.exe", "worm.exe")
        ' The first click turns protection off, so arrival leaves autorun.inf in place; the second
        ' click turns it on again.
        f.RealTimeProtectionToolStripMenuItem.PerformClick()
        DeviceChange(&H8000)
        Assert.True(IO.File.Exists("E:\/autorun.inf"))
        f.RealTimeProtectionToolStripMenuItem.PerformClick()
        DeviceChange(&H8000)
        Assert.False(IO.File.Exists("E:\/autorun.inf") Or IO.File.Exists("E:\/worm.exe"))
        Assert.True(f.OnScan)
        Assert.Equal("E:\", f.ScanDrive)
        ' Two threats: worm.exe, named by open=, plus autorun.inf itself.
        Assert.StartsWith("2 threat(s) removed from E:\", f.Tray.BalloonTipText)
        ' DevNotify is module state that outlives each test, so the item starts from a known
        ' unchecked state before clicks turn notices on, then off.
        f.mnudev.Checked = False
        f.mnudev.PerformClick()
        DeviceChange(&H8004)
        Assert.Equal("Drive E:\ has been removed", f.Tray.BalloonTipText)
        f.mnudev.PerformClick()
        Assert.False(DevNotify)
    End Sub

    <Fact>
    Public Sub BalloonClickStartsScannerOnTheDriveOnce()
        ' scan.sh runs the stub scanner on its first argument and appends the output to
        ' scanned.txt.
        IO.File.WriteAllText("scan.sh", "sh " & IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/scanner")) & " ""$1"" >> scanned.txt")
        Dim f As frmmain = Main()
        f.SettingsToolStripMenuItem.PerformClick()
        Forms.frmoption.chkScanner.Checked = True
        Forms.frmoption.txtScanner.Text = "sh " & sDir & "scan.sh"
        Forms.frmoption.cmdSave.PerformClick()
        ' An empty autorun.inf names nothing, so a.exe survives cleaning for the scanner to find.
        MakeDrive("E:\", "", "a.exe")
        DeviceChange(&H8000)
        ' Two balloon clicks, yet the expected file holds one run, so only the first click may
        ' start the scanner.
        Raise(f.Tray, "OnBalloonTipClicked", EventArgs.Empty)
        Raise(f.Tray, "OnBalloonTipClicked", EventArgs.Empty)
        Threading.Thread.Sleep(3000)
        Assert.Equal("E:\/a.exe" & vbLf & "1 executable file(s) in E:\" & vbLf, IO.File.ReadAllText("scanned.txt"))
    End Sub

    <Fact>
    Public Sub ProtectionMenuTurnsProtectionOffAndOn()
        Dim f As frmmain = Main()
        f.RealTimeProtectionToolStripMenuItem.PerformClick()
        Assert.False(cProtect)
        Assert.Same(Forms.frmimmune.Icon, f.Tray.Icon)
        Assert.Contains("Status: Stopped", f.Tray.Text)
        Assert.EndsWith(" Deactivated", f.Tray.BalloonTipTitle)
        f.RealTimeProtectionToolStripMenuItem.PerformClick()
        Assert.True(cProtect)
        Assert.Same(f.Icon, f.Tray.Icon)
        Assert.Contains("Status: Running", f.Tray.Text)
    End Sub

    <Fact>
    Public Sub MemoryIsManagedEverySchedMinutes()
        Settings.SchedMinutes = 1
        Dim f As frmmain = Main()
        ' The real timer is stopped so that only the 120 manual ticks below count.
        f.Timer1.Stop()
        Dim iLines As New List(Of Integer)
        For i As Integer = 1 To 120
            Raise(f.Timer1, "OnTick", EventArgs.Empty)
            ' Samples the Memory Freed count at ticks 59, 60, 119 and 120. The expected 0, 1, 1, 2
            ' means the line appears on every 60th tick with SchedMinutes 1.
            If i Mod 60 = 59 Or i Mod 60 = 0 Then iLines.Add(Text.RegularExpressions.Regex.Matches(LogText, "Memory Freed: -?\d+ bytes").Count)
        Next
        Assert.Equal({0, 1, 1, 2}, iLines)
        Settings.SchedMinutes = 0
    End Sub

    <Fact>
    Public Sub QuitAsksThenClosesAndLogsSessionEnd()
        Dim f As frmmain = Main()
        For Each sAnswer As String In {"No", "Yes"}
            ' The Quit prompt holds PerformClick until answered, so this timer polls for it and
            ' clicks the answer, stopping itself first so it clicks once.
            Dim t As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   For Each b As Button In System.Windows.Forms.Application.OpenForms.OfType(Of Form).SelectMany(Function(o) o.Controls.OfType(Of Button)).ToList
                                       If b.Text = sAnswer And b.FindForm.Text.StartsWith("Quit") Then t.Stop() : b.PerformClick()
                                   Next
                               End Sub
            f.QuitToolStripMenuItem.PerformClick()
            Assert.Equal(sAnswer = "Yes", f.IsDisposed)
        Next
        Assert.Contains("*******Session End********", LogText)
    End Sub

    <Fact>
    Public Sub CleanDriveDeletesWhatAutorunInfStartsAndLeavesVaccine()
        ' Four deletions: OPEN=a.exe matches despite its case, sub\b.exe and c.com lose their
        ' quotes and arguments, and autorun.inf itself counts. gone.exe is missing and icon=d.ico
        ' never matches.
        MakeDrive(sDir, "[autorun]" & vbCrLf & "OPEN=a.exe" & vbCrLf & "shellexecute=sub\b.exe -x" & vbCrLf & "shell\open\command=""c.com"" /s" & vbCrLf & "shell\x\command=gone.exe" & vbCrLf & "icon=d.ico", "a.exe", "sub\b.exe", "c.com", "d.ico")
        Assert.Equal(4, CleanDrive(sDir))
        Assert.Equal({sDir & "d.ico"}, IO.Directory.GetFiles(sDir, "*.*", IO.SearchOption.AllDirectories).Where(Function(s) Not s.EndsWith(".log")))
        Assert.Contains("Threat Deleted: " & sDir & "sub\b.exe", LogText)
        ' A folder named autorun.inf is the vaccine and must survive, with 0 counted.
        IO.Directory.CreateDirectory(sDir & "autorun.inf")
        Assert.Equal(0, CleanDrive(sDir))
        Assert.True(IO.Directory.Exists(sDir & "autorun.inf"))
    End Sub

    Function DriveWindow(ByVal mnuItem As ToolStripMenuItem, ByVal f As frmdrive, ByVal sDrive As String) As String
        ' Opens the window through its menu item, types the drive into the combo instead of
        ' picking a listed one, and returns the result label.
        mnuItem.PerformClick()
        f.cboDrive.Text = sDrive
        f.cmdGo.PerformClick()
        Return f.lblResult.Text
    End Function

    <Fact>
    Public Sub ScanWindowCleansTypedDrive()
        ' There is no [autorun] header, since the pattern matches lines on their own. The first
        ' run finds two threats and the second finds nothing.
        MakeDrive(sDir, "open=worm.exe", "worm.exe")
        Assert.Equal("Please choose a drive.", DriveWindow(Main.ScanDrivesToolStripMenuItem, Forms.frmdrive, ""))
        Assert.Equal("2 threat(s) removed from " & sDir, DriveWindow(Main.ScanDrivesToolStripMenuItem, Forms.frmdrive, sDir))
        Assert.Equal("No threat found on " & sDir, DriveWindow(Main.ScanDrivesToolStripMenuItem, Forms.frmdrive, sDir))
    End Sub

    <Fact>
    Public Sub VaccinateWindowCleansDriveThenMakesAutorunFolder()
        MakeDrive(sDir, "open=worm.exe", "worm.exe")
        Assert.Equal(sDir & " has been vaccinated.", DriveWindow(Main.VaccinateDrivesToolStripMenuItem, Forms.frmimmune, sDir))
        Assert.False(IO.File.Exists(sDir & "worm.exe"))
        Assert.Equal(IO.FileAttributes.Directory Or IO.FileAttributes.ReadOnly, IO.File.GetAttributes(sDir & "autorun.inf"))
        Assert.Equal(sDir & " is already vaccinated.", DriveWindow(Main.VaccinateDrivesToolStripMenuItem, Forms.frmimmune, sDir))
    End Sub

    <Fact>
    Public Sub UnhideWindowCountsHiddenFilesAndFolders()
        ' The count of three rests on dot-named entries reading back as Hidden: .a, sub/.b and the
        ' folder .d, while c, sub and autorun.inf stay untouched.
        MakeDrive(sDir, "", ".a", "sub/.b", "c")
        IO.Directory.CreateDirectory(sDir & ".d")
        Assert.Equal("3 file(s) and folder(s) unhidden on " & sDir, DriveWindow(Main.UnhideFilesAndFoldersInADriveToolStripMenuItem, Forms.frmunhide, sDir))
    End Sub

    <Fact>
    Public Sub SettingsWindowKeepsEveryField()
        ' Saves once with every field on and once with every field off, then reloads the stored
        ' settings and rereads the registry to prove each value persisted.
        For Each b As Boolean In {True, False}
            Main.SettingsToolStripMenuItem.PerformClick()
            Dim o As frmoption = Forms.frmoption
            Assert.Equal(sDir, o.txtLog.Text)
            o.txtLog.Text = sDir & "x"
            o.chkScanner.Checked = b
            o.txtScanner.Text = "scan " & b
            o.nudMinutes.Value = If(b, 3, 0)
            o.chkStart.Checked = b
            o.chkAutoPlay.Checked = b
            o.cmdSave.PerformClick()
            Settings.Reload()
            Assert.Equal({sDir & "x", b, "scan " & b, If(b, 3, 0)}, {Settings.LogPath, Settings.UseVirusScanner, Settings.ScannerPath, Settings.SchedMinutes})
            Assert.Equal({b, b}, {OnStart(), AutoPlay()})
            ' Resets the log folder so the next round's first assert holds and logging stays in
            ' this test's folder.
            Settings.LogPath = sDir
        Next
    End Sub

    <Fact>
    Public Sub TrayDoubleClickOpensSettings()
        Raise(Main.Tray, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(Forms.frmoption.Visible)
        Forms.frmoption.Close()
    End Sub
End Class
