'------------------------------------------------------------------------------
' Configuración de xBook: la dirección del servicio de consulta de ciudadanos del registro civil
' (WSConsultaCiudadano.ConsultaCiudadanoClient), aquí la del equipo mismo, donde escucha su
' sustituto (stubs/ConsultaCiudadano, puerto 8735).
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
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8735/ConsultaCiudadano")>
        Public ReadOnly Property WSConsultaCiudadano_ConsultaCiudadano() As String
            Get
                Return CType(Me("WSConsultaCiudadano_ConsultaCiudadano"), String)
            End Get
        End Property
    End Class
End Namespace
