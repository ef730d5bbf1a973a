'------------------------------------------------------------------------------
' Configuración del proyecto (la llave de cifrado de CLS_Encryption; enlace y dirección de los
' servicios de soporte, CLS_SupportServiceModel).
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("4LS2xpWJDDVq6hYN3/PzKjVJjZAyBqM4")>
        Public ReadOnly Property EncryptionKey() As String
            Get
                Return CType(Me("EncryptionKey"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8734/{0}/Service.svc")>
        Public ReadOnly Property SupportServiceUrl() As String
            Get
                Return CType(Me("SupportServiceUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("None")>
        Public ReadOnly Property SupportServiceSecurity() As Global.System.ServiceModel.SecurityMode
            Get
                Return CType(Me("SupportServiceSecurity"), Global.System.ServiceModel.SecurityMode)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.LORVAVEX.EVRERA.My.MySettings
            Get
                Return Global.LORVAVEX.EVRERA.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
