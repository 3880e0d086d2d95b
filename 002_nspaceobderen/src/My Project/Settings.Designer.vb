Namespace My

    ''' <summary>
    ''' The user settings of Settings.settings: the registration that UserVal stores.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RegDate() As String
            Get
                Return CType(Me("RegDate"), String)
            End Get
            Set
                Me("RegDate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RegUserName() As String
            Get
                Return CType(Me("RegUserName"), String)
            End Get
            Set
                Me("RegUserName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RegUserLab() As String
            Get
                Return CType(Me("RegUserLab"), String)
            End Get
            Set
                Me("RegUserLab") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RegUserEmail() As String
            Get
                Return CType(Me("RegUserEmail"), String)
            End Get
            Set
                Me("RegUserEmail") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RegMaillist() As String
            Get
                Return CType(Me("RegMaillist"), String)
            End Get
            Set
                Me("RegMaillist") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.nspace_obderen.My.MySettings
            Get
                Return Global.nspace_obderen.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
