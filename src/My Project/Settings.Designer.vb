Namespace My

    ' User-scoped settings of the program; Settings.settings lists the same names and defaults.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property UseAltCredentials() As Boolean
            Get
                Return CType(Me("UseAltCredentials"), Boolean)
            End Get
            Set(value As Boolean)
                Me("UseAltCredentials") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("5")> _
        Public Property MaxThreads() As String
            Get
                Return CType(Me("MaxThreads"), String)
            End Get
            Set(value As String)
                Me("MaxThreads") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property HardwareAudit() As Boolean
            Get
                Return CType(Me("HardwareAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("HardwareAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property EnvironAudit() As Boolean
            Get
                Return CType(Me("EnvironAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("EnvironAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property HotfixAudit() As Boolean
            Get
                Return CType(Me("HotfixAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("HotfixAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ProcessAudit() As Boolean
            Get
                Return CType(Me("ProcessAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ProcessAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ProgramFilesAudit() As Boolean
            Get
                Return CType(Me("ProgramFilesAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ProgramFilesAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ServicesAudit() As Boolean
            Get
                Return CType(Me("ServicesAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ServicesAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property SoftwareAudit() As Boolean
            Get
                Return CType(Me("SoftwareAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SoftwareAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UserAccountAudit() As Boolean
            Get
                Return CType(Me("UserAccountAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("UserAccountAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ShareAudit() As Boolean
            Get
                Return CType(Me("ShareAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ShareAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property OperatingSystemAudit() As Boolean
            Get
                Return CType(Me("OperatingSystemAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("OperatingSystemAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property SecurityAudit() As Boolean
            Get
                Return CType(Me("SecurityAudit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SecurityAudit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property EnableSchedules() As Boolean
            Get
                Return CType(Me("EnableSchedules"), Boolean)
            End Get
            Set(value As Boolean)
                Me("EnableSchedules") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property IPschedule() As Boolean
            Get
                Return CType(Me("IPschedule"), Boolean)
            End Get
            Set(value As Boolean)
                Me("IPschedule") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property HostSchedule() As Boolean
            Get
                Return CType(Me("HostSchedule"), Boolean)
            End Get
            Set(value As Boolean)
                Me("HostSchedule") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ScheduleHour() As Integer
            Get
                Return CType(Me("ScheduleHour"), Integer)
            End Get
            Set(value As Integer)
                Me("ScheduleHour") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.SyriLio.My.MySettings
            Get
                Return Global.SyriLio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
