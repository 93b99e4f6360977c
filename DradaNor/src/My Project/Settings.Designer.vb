Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>The Selrodex Business REST server; by default the stand-in on this machine.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:5080/")>
        Public Property ApiBase() As String
            Get
                Return CType(Me("ApiBase"), String)
            End Get
            Set(value As String)
                Me("ApiBase") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.DradaNor.My.MySettings
            Get
                Return Global.DradaNor.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
