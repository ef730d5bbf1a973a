'------------------------------------------------------------------------------
' Configuración del proyecto (la llave de cifrado de CLS_Encryption).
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
