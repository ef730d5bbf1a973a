Namespace CHK_NET.EntityObjects
    ''' <summary>
    ''' Plain holder for a locally stored licence with no checks of its own. Until loaded, dates
    ''' read as Date.MinValue, strings as Nothing, and numbers and flags as 0 or False.
    ''' </summary>
    Public Class CLS_LocalLicenseInfo
        ''' <summary>
        ''' Identificador de la licencia
        ''' </summary>
        Public Property LicenseId() As Integer

        ''' <summary>
        ''' Identificador del cliente
        ''' </summary>
        Public Property ClientId() As Integer
        ''' <summary>
        ''' Tipo de cliente: BUCS/BUMV/FALLO
        ''' </summary>
        Public Property ClientType() As CLS_ClientInfo.eClientType
        ''' <summary>
        ''' ID del proyecto que contiene esta licencia
        ''' </summary>
        Public Property ProjectId() As Integer
        ''' <summary>
        ''' Nombre del proyecto
        ''' </summary>
        Public Property ProjectName() As String
        ''' <summary>
        ''' Fecha de expiración de la licencia
        ''' </summary>
        Public Property ExpirationDate() As Date
        ''' <summary>
        ''' Máximo de proyectos que pueden ser llenados
        ''' </summary>
        Public Property MaxProjects() As Integer
        ''' <summary>
        ''' Máximo de usuarios que pueden trabajar al mismo tiempo
        ''' </summary>
        Public Property MaxUsers() As Integer
        ''' <summary>
        ''' Estatus de la licencia: Activo/Inactivo
        ''' </summary>
        Public Property LicenseStatus() As CLS_LicenseInfo.eStatus
        ''' <summary>
        ''' Última ves que la aplicación verificó esta licencia contra el web service
        ''' </summary>
        Public Property LastVerification() As Date
        ''' <summary>
        ''' Tipo de licencia WebService o Local
        ''' </summary>
        Public Property LicenseType() As CLS_LicenseInfo.eType
        ''' <summary>
        ''' Llave generada con el ProjectCode + Id del Proyecto + Contraseña
        ''' </summary>
        Public Property LicenseCode() As String
        ''' <summary>
        ''' Bandera que indica si es licencia de libro
        ''' </summary>
        Public Property IsLibrary() As Boolean
        ''' <summary>
        ''' Cadena con la versión específica del proyecto
        ''' </summary>
        Public Property ProductVersion() As String
        ''' <summary>
        ''' Bandera que indica si la licencia esta activa o no
        ''' </summary>
        Public Property Enabled() As Boolean
        ''' <exclude />
        Public Class FieldName
            ''' <summary>
            ''' Values are stored under these opaque keys, not under the property names. Changing a
            ''' string here stops stored values from being found under the new key.
            ''' </summary>
            Public Const LicenseId As String = "FIELD01"
            Public Const ClientId As String = "FIELD02"
            Public Const ClientType As String = "FIELD03"
            Public Const ProjectId As String = "FIELD04"
            Public Const ProjectName As String = "FIELD05"
            Public Const ExpirationDate As String = "FIELD06"
            Public Const MaxProjects As String = "FIELD07"
            Public Const MaxUsers As String = "FIELD08"
            Public Const LicenseStatus As String = "FIELD09"
            Public Const LastVerification As String = "FIELD10"
            Public Const LicenseType As String = "FIELD11"
            Public Const LicenseCode As String = "FIELD12"
            Public Const IsLibrary As String = "FIELD13"
            Public Const ProductVersion As String = "FIELD14"
            ''' <summary>
            ''' Enabled uses FIELD16 and no key here uses FIELD15, so a key's number is not its
            ''' position in the property list.
            ''' </summary>
            Public Const Enabled As String = "FIELD16"
        End Class
    End Class
End Namespace
