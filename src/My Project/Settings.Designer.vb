Option Strict On
Option Explicit On

Namespace My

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
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property CheckforUpdatesatLaunch() As Boolean
            Get
                Return CType(Me("CheckforUpdatesatLaunch"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("CheckforUpdatesatLaunch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property HideDisplay01atMin() As Boolean
            Get
                Return CType(Me("HideDisplay01atMin"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("HideDisplay01atMin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        Public Property LastUpdateCheck() As Date
            Get
                Return CType(Me("LastUpdateCheck"), Date)
            End Get
            Set(ByVal value As Date)
                Me("LastUpdateCheck") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("wide")> _
        Public Property PreviewFormat() As String
            Get
                Return CType(Me("PreviewFormat"), String)
            End Get
            Set(ByVal value As String)
                Me("PreviewFormat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SyncLocation() As String
            Get
                Return CType(Me("SyncLocation"), String)
            End Get
            Set(ByVal value As String)
                Me("SyncLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("default")> _
        Public Property SyncSetting() As String
            Get
                Return CType(Me("SyncSetting"), String)
            End Get
            Set(ByVal value As String)
                Me("SyncSetting") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property CommandLeft() As Integer
            Get
                Return CType(Me("CommandLeft"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CommandLeft") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property CommandTop() As Integer
            Get
                Return CType(Me("CommandTop"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CommandTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property CommandWidth() As Integer
            Get
                Return CType(Me("CommandWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CommandWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property CommandHeight() As Integer
            Get
                Return CType(Me("CommandHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CommandHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property CommandState() As Integer
            Get
                Return CType(Me("CommandState"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CommandState") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LibraryWidth() As Integer
            Get
                Return CType(Me("LibraryWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LibraryWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LibraryHeight() As Integer
            Get
                Return CType(Me("LibraryHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LibraryHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LibraryState() As Integer
            Get
                Return CType(Me("LibraryState"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LibraryState") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("30")> _
        Public Property PreviewScale() As Integer
            Get
                Return CType(Me("PreviewScale"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PreviewScale") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("5")> _
        Public Property PreviewLiveRefreshRate() As Integer
            Get
                Return CType(Me("PreviewLiveRefreshRate"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PreviewLiveRefreshRate") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.MILETRO.My.MySettings
            Get
                Return Global.MILETRO.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
