'------------------------------------------------------------------------------
' Settings of the App project, in the form of generated settings. The one setting is the address
' of the XML report service; by default it points at the stand-in on this machine
' (stubs/EscribeXmlService). An application configuration file can override it.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My

    Partial Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared Function GetInstance() As MySettings
            Return defaultInstance
        End Function

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8731/WS_EscribeXML/Service1.asmx")> _
        Public ReadOnly Property ReportesX_WSxml_ServicioEscribeXML() As String
            Get
                Return CType(Me("ReportesX_WSxml_ServicioEscribeXML"), String)
            End Get
        End Property
    End Class
End Namespace
