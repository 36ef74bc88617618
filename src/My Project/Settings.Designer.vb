Namespace My

    'Configurações do aplicativo (Settings.settings): servidor_lan é o endereço na rede local de onde verifica_versao
    'baixa primeiro o instalador.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")> _
        Public ReadOnly Property servidor_lan() As String
            Get
                Return CType(Me("servidor_lan"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.welriza.My.MySettings
            Get
                Return Global.welriza.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
