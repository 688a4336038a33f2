''' <summary>
''' Hidden tray form that starts the program and holds its tray menu. On load it fills blank log and
''' crash paths with WinDrive(), reads the configuration, logs a session header, disables autoplay
''' on a first run under an admin account, hooks DeviceListener to this form's window handle and
''' turns protection on through cProtect. The menu then toggles cProtect and DevNotify and opens the
''' other forms, while Timer1 counts ticks toward a scheduled ManageMemory call. The public
''' ScanDrive and OnScan properties let other code arm a one-time scanner launch for the next
''' balloon-tip click. Closing the form, including through HandleCrash, writes the session end lines
''' to the log.
''' </summary>
Public Class frmmain
    ''' <summary>
    ''' Drive appended to the scanner command line; empty until ScanDrive is set.
    ''' </summary>
    Dim sDrive As String
    ''' <summary>
    ''' Arms the balloon-click scanner launch; cleared once a click uses it.
    ''' </summary>
    Dim sOnScan As Boolean

    Private Sub frmmain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        jLog("Sunrise is Shutting Down...")
        jLog("*******Session End********")
        jLog(" ")
    End Sub


    Private Sub frmmain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is hidden before any other work, so only the tray icon is shown.
        Me.Visible = False
        Me.Hide()
        Me.sOnScan = False
        Me.sDrive = ""
        Try
            ' End stops the process at once without raising FormClosed, so a second instance
            ' writes no session lines.
            If App.PrevInstance Then
                MsgBox("Sunrise USB Shield is already running!", vbExclamation, "Sunrise")
                End
            End If
            jLog("Loading Settings...")
            'To prevent error cause by a blank paths
            If My.Settings.LogPath.Length = 0 Then
                My.Settings.LogPath = WinDrive()
                ' Saved right away so the filled-in path is kept for later runs.
                My.Settings.Save()
            End If
            If My.Settings.CrashPath.Length = 0 Then
                My.Settings.CrashPath = WinDrive()
                My.Settings.Save()
            End If


            ReadConfig()
            jLog("*******Session Begin********")
            jLog("First Run: " & FirstRun())
            jLog("On Start Up: " & OnStart())
            jLog("Autoplay: " & AutoPlay())
            jLog("Admin Account: " & IsAdmin())
            ' Lets a double-click on the tray icon open the options form.
            TrayClick = True
            StopAutorun()
            ' Autoplay is changed only on a first run. Without admin rights the user just gets a
            ' message and loading carries on.
            If FirstRun() Then
                If Not IsAdmin() Then
                    MsgBox("Please login as administrator to disable the autorun.", vbExclamation, "Privilege Required")
                Else
                    If AutoPlay() Then
                        ' This inner handler only logs the failure, so the outer handler is not
                        ' reached and startup goes on.
                        Try
                            AutoRun(False)
                            jLog("Autoplay Disabled")
                        Catch
                            jLog("Error Occured: " & Err.Description)
                        End Try
                    End If
                End If

            End If
            jLog("Attaching to Windows System...")
            ' Hooks this form's window handle so device messages sent to the form reach
            ' DeviceListener.
            DeviceListener.AssignHandle(Me.Handle)
            Tray.Icon = Me.Icon
            cProtect = True
            DevNotify = False
            Tray.Text = "Sunrise " & My.Application.Info.Version.ToString & vbCrLf & _
"Status: Running"
            MsgBalloon("Removable Drive Protection Enabled", "Sunrise USB Shield Activated", ToolTipIcon.Info)

            jLog("******APP STARTED SUCCESSFULLY******")
        Catch ex As Exception
            Me.Hide()
            HandleCrash(Err, ex)
        End Try

    End Sub

#Region "Context Menu"
    Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        If MsgBox("Sei sicuro di voler uscire?", vbQuestion + vbYesNo, "Quit Sunrise") = vbYes Then
            Me.Close()
        End If
    End Sub

    Private Sub ScanDriveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        frmdrive.Show()

    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        frmoption.Show()
    End Sub

    Private Sub ImmunityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmimmune.Show()
    End Sub

    Private Sub RealTimeProtectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimeProtectionToolStripMenuItem.Click
        ' The item's Checked state picks the mode. The stopped mode borrows frmimmune's icon so
        ' the tray icon looks different.
        If RealTimeProtectionToolStripMenuItem.Checked Then
            cProtect = True
            Tray.Icon = Me.Icon
            Tray.Text = "Sunrise " & My.Application.Info.Version.ToString & vbCrLf & _
"Status: Running"
            MsgBalloon("Removable Drive Protection Enabled", "Sunrise USB Shield Activated", ToolTipIcon.Info)
        Else
            cProtect = False
            Tray.Icon = frmimmune.Icon
            Tray.Text = "Sunrise " & My.Application.Info.Version.ToString & vbCrLf & _
 "Status: Stopped"
            MsgBalloon("Removable Drive Protection Disabled", "Sunrise USB Shield Deactivated", ToolTipIcon.Warning)

        End If
    End Sub

    Private Sub Tray_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tray.BalloonTipClicked
        ' Acts only when armed. For example, ScannerPath "scan.exe" with sDrive "E:\" runs
        ' "scan.exe E:\".
        If sOnScan Then
            If My.Settings.UseVirusScanner Then
                If My.Settings.ScannerPath.Length > 0 Then
                    Shell(My.Settings.ScannerPath & " " & sDrive, AppWinStyle.NormalFocus)
                End If
            End If


            ' The flag is cleared even when no scanner was started, so each arming gives at most
            ' one attempt.
            sOnScan = False
        End If

    End Sub

    Private Sub Tray_BalloonTipClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tray.BalloonTipClosed

    End Sub
#End Region

    Private Sub Tray_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tray.MouseDoubleClick
        ' TrayClick gates this handler; it is set to True during load.
        If TrayClick Then
            frmoption.Show()
        End If
    End Sub

    Private Sub ScanDrivesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanDrivesToolStripMenuItem.Click
        frmdrive.Show()
    End Sub

    Private Sub EnableDeviceNotificationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnudev.Click
        ' DevNotify follows the menu item's check mark.
        DevNotify = mnudev.Checked
    End Sub

    Private Sub VaccinateDrivesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VaccinateDrivesToolStripMenuItem.Click
        frmimmune.Show()
    End Sub

    Private Sub UnhideFilesAndFoldersInADriveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnhideFilesAndFoldersInADriveToolStripMenuItem.Click
        frmunhide.Show()
    End Sub
    Sub HandleCrash(ByVal oErr As ErrObject, ByVal ex As Exception)
        ' Closing raises FormClosed, which writes the session end lines to the log.
        Me.Close()
    End Sub
#Region "Property"
    Property ScanDrive() As String
        Get
            Return sDrive
        End Get
        Set(ByVal value As String)
            sDrive = value
        End Set
    End Property

    Property OnScan() As Boolean
        Get
            Return sOnScan
        End Get
        Set(ByVal value As Boolean)
            sOnScan = value
        End Set
    End Property
#End Region

    Private cTick As Integer
    Private cMin As Double
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        cTick += 1

        ' The division is in floating point, so cMin rises in steps of 1/60 per tick.
        cMin = cTick / 60

        ' Fires once SchedMinutes have passed, e.g. SchedMinutes = 5 fires at cTick = 300 (300
        ' / 60 = 5.0), or at once if lowered below cMin; a value of 0 turns the schedule off.
        If cMin >= My.Settings.SchedMinutes And My.Settings.SchedMinutes > 0 Then
            Console.WriteLine("Scheduled Memory Management Started")
            ManageMemory()
            ' Resetting the count starts the next interval from zero after each run.
            cTick = 0
        End If
    End Sub

    Private Sub WebsiteStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


End Class
