'------------------------------------------------------------------------------
' Configuración del proyecto: la dirección del servicio de licencias (MinetraLicenseService.Service),
' aquí el del equipo mismo, donde escucha su sustituto (stubs/LicenseService, puerto 8732).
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
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8732/LicenseService2012/Service.asmx")>
        Public ReadOnly Property MinetraLicenseService_Service() As String
            Get
                Return CType(Me("MinetraLicenseService_Service"), String)
            End Get
        End Property
    End Class
End Namespace
