' Holds application-wide settings as plain properties: client identity and images, SMTP mail,
' backup schedule, proxy, training mode and log retention. FieldName supplies the name strings for
' these settings. The backupsFrecuency enum types BackupFrecuency. The two constants hold default
' image and logo file names.
Namespace Welravia.EntityObjects
Public Class CLS_WelraviaConfigurationInfo
#Region "Constantes"
    ''' <summary>
    ''' DefaultLogoName has the same text as the LogoFileName initializer, but the two are separate
    ''' literals, so editing one leaves the other unchanged.
    ''' </summary>
    Public Const DefaultImageName As String = "minetra.jpg"
    Public Const DefaultLogoName As String = "logoMinetra.png"
#End Region

#Region "Nested Types"
    ''' <summary>
    ''' Constant names do not always match property names. CompanyName, ImageBytes, SmtpPassword,
    ''' AdminEmail, BackupDays and ProxyPassword have no property of that name. RazonSocial, Image,
    ''' SmtpPass, AdministratorEmail, BackupNotificationDays, ProxyPass and Theme have no constant
    ''' of their own name.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id"
        Public Const ClientName As String = "Nombre"
        Public Const ClientAddress As String = "Direccion"
        Public Const CompanyName As String = "Empresa"
        Public Const ImageName As String = "NombreImg"
        Public Const ImageBytes As String = "Imagen"
        Public Const SmtpServer As String = "SmtpServer"
        Public Const SmtpPort As String = "SmtpPort"
        Public Const SmtpLogin As String = "SmtpLogin"
        Public Const SmtpPassword As String = "SmtpPass"
        Public Const SmtpSSL As String = "SmtpSSL"
        Public Const AdminEmail As String = "AdminEmail"
        Public Const BackupNotification As String = "RespAvisos"
        Public Const BackupDays As String = "RespDias"
        Public Const BackupDirectory As String = "RespDirect"
        Public Const BackupFrecuency As String = "BackupFrecuency"
        Public Const LogoFileName As String = "LogoFileName"
        Public Const LogoFileData As String = "LogoFileData"
        Public Const IsProxy As String = "IsProxy"
        Public Const ProxyServer As String = "ProxyServer"
        Public Const ProxyPort As String = "ProxyPort"
        Public Const ProxyDomain As String = "ProxyDomain"
        Public Const ProxyLogin As String = "ProxyLogin"
        Public Const ProxyPassword As String = "ProxyPass"
        Public Const IsTraining As String = "IsTraining"
        Public Const LastProductionProjectId As String = "LastProductionProjectId"
        Public Const OptionTypeId As String = "OptionTypeId"
        Public Const UserName As String = "UserName"
        Public Const CultureFormat As String = "CultureFormat"
        Public Const BitacoraDays As String = "BitacoraDays"
        Public Const BitacoraStorage As String = "BitacoraStorage"
    End Class
#End Region

#Region "Properties"
    Public Property OptionTypeId As Integer
    Public Property Id As Integer

    Public Property ClientName() As String = String.Empty
    Public Property ClientAddress() As String = String.Empty
    Public Property RazonSocial() As String = String.Empty
    Public Property ImageName() As String = String.Empty
    ''' <summary>
    ''' Image and LogoFileData are Nothing until assigned. So are SmtpServer, CultureFormat,
    ''' ProxyServer, ProxyDomain, UserName and Theme, unlike the string properties initialized to
    ''' String.Empty.
    ''' </summary>
    Public Property Image() As Byte()

    ''' <summary>
    ''' Servidor de SMTP
    ''' </summary>
    Public Property SmtpServer() As String
    ''' <summary>
    ''' Puerto de comunicacion
    ''' </summary>
    Public Property SmtpPort() As Integer
    ''' <summary>
    ''' Login para acceso SMTP
    ''' </summary>
    Public Property SmtpLogin() As String = String.Empty
    ''' <summary>
    ''' Password para el acceso SMTP
    ''' </summary>
    Public Property SmtpPass() As String = String.Empty
    ''' <summary>
    ''' Indica se requiere SSL
    ''' </summary>
    Public Property SmtpSSL() As Boolean
    Public Property AdministratorEmail() As String = String.Empty
    Public Property BackupNotification() As Boolean
    Public Property BackupNotificationDays() As Integer
    Public Property BackupDirectory() As String = String.Empty
    ''' <summary>
    ''' An unassigned BackupFrecuency is 0, which is Nunca.
    ''' </summary>
    Public Property BackupFrecuency As backupsFrecuency
    Public Property CultureFormat() As String
    Public Property LogoFileName() As String = "logoMinetra.png"
    Public Property LogoFileData() As Byte()
    Public Property IsProxy() As Boolean
    Public Property ProxyServer() As String
    Public Property ProxyPort() As Integer
    Public Property ProxyDomain() As String
    Public Property ProxyLogin() As String = String.Empty

    Public Property ProxyPass() As String = String.Empty

    Public Property IsTraining() As Boolean
    ''' <summary>
    ''' BitacoraDays and BitacoraStorage start at -1 rather than 0, so a fresh instance can be told
    ''' apart from one explicitly set to 0.
    ''' </summary>
    Public Property BitacoraDays() As Integer = -1
    Public Property BitacoraStorage() As Integer = -1
    Public Property LastProductionProjectId() As Integer
    Public Property UserName() As String

    ''' <summary>
    ''' Tema elegido para la aplicacion.
    ''' </summary>
    Public Property Theme As String

#End Region

#Region "Enums"
    Public Enum backupsFrecuency
        Nunca = 0
        ''' <summary>
        ''' Siempre is 1 and PorDia is 2, counting on from Nunca.
        ''' </summary>
        Siempre
        PorDia
    End Enum
#End Region
End Class
End Namespace
