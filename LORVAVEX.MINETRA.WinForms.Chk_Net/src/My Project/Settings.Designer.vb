'------------------------------------------------------------------------------
' Settings of Chk_Net, in the form of generated settings: the address of the licence service
' (LicenseService2012.Service) and the name of the system whose configuration file the start
' reads (Config\<SystemName>.xml beside Chk_Net.exe). The licence service's address points at the
' stand-in on this machine (stubs/LicenseService); Chk_Net.exe.config can override it.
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
        Public ReadOnly Property CHK_NETWinForms_v5_1_0_9_LicenseService2012_Service() As String
            Get
                Return CType(Me("CHK_NETWinForms_v5_1_0_9_LicenseService2012_Service"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("MINETRA")>
        Public ReadOnly Property SystemName() As String
            Get
                Return CType(Me("SystemName"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.MySettings
            Get
                Return Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
