Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits ApplicationSettingsBase

        Public Shared ReadOnly [Default] As New MySettings

        <UserScopedSetting, DefaultSettingValue("")> _
        Public Property LogPath() As String
            Get
                Return CType(Me("LogPath"), String)
            End Get
            Set
                Me("LogPath") = value
            End Set
        End Property

        <UserScopedSetting, DefaultSettingValue("")> _
        Public Property CrashPath() As String
            Get
                Return CType(Me("CrashPath"), String)
            End Get
            Set
                Me("CrashPath") = value
            End Set
        End Property

        <UserScopedSetting, DefaultSettingValue("")> _
        Public Property ScannerPath() As String
            Get
                Return CType(Me("ScannerPath"), String)
            End Get
            Set
                Me("ScannerPath") = value
            End Set
        End Property

        <UserScopedSetting, DefaultSettingValue("False")> _
        Public Property UseVirusScanner() As Boolean
            Get
                Return CType(Me("UseVirusScanner"), Boolean)
            End Get
            Set
                Me("UseVirusScanner") = value
            End Set
        End Property

        <UserScopedSetting, DefaultSettingValue("0")> _
        Public Property SchedMinutes() As Integer
            Get
                Return CType(Me("SchedMinutes"), Integer)
            End Get
            Set
                Me("SchedMinutes") = value
            End Set
        End Property

        <UserScopedSetting, DefaultSettingValue("True")> _
        Public Property FirstRun() As Boolean
            Get
                Return CType(Me("FirstRun"), Boolean)
            End Get
            Set
                Me("FirstRun") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.PrilaRa.My.MySettings
            Get
                Return Global.PrilaRa.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
