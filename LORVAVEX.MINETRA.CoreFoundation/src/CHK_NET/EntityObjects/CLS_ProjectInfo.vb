Namespace CHK_NET.EntityObjects
    ''' <summary>
    ''' Connection data for a project's Password, Welravia and Ebook databases, plus the Minetra
    ''' database that holds every project. Each database is described by a server, a database name,
    ''' a user and a password. Every string except Exe_Version starts as String.Empty, so an unset
    ''' value compares equal to an empty one. Exe_Version starts as Nothing and needs a null check
    ''' before string calls. CreationDate starts at a year-1900 value instead of Date.MinValue.
    ''' Integer and Decimal properties start at 0, which cannot be told apart from a stored 0.
    ''' </summary>
    Public Class CLS_ProjectInfo
        ''' <summary>
        ''' Id del proyecto
        ''' </summary>
        Public Property Id As Integer
        '''<summary>
        ''' Clave del cliente que contiene el proyecto
        ''' </summary>
        Public Property ClientId As Integer

        ''' <summary>
        ''' Servidor del Password
        ''' </summary>
        Public Property PasswordServer As String = String.Empty
        '''<summary>
        ''' Servidor del Welravia
        ''' </summary>
        Public Property WelraviaServer As String = String.Empty
        '''<summary>
        ''' Servidor del Ebook
        ''' </summary>
        Public Property EbookServer As String = String.Empty

        '''<summary>
        ''' Nombre de la base de datos del Password
        ''' </summary>
        Public Property PasswordDatabase As String = String.Empty
        ''' <summary>
        ''' Nombre de la base de datos de Welravia
        ''' </summary>
        Public Property WelraviaDatabase As String = String.Empty
        ''' <summary>
        ''' Nombre de la base de datos del Ebook
        ''' </summary>
        Public Property EbookDatabase As String = String.Empty
        '''<summary>
        ''' Nombre de usuario de la base de datos Password
        ''' </summary>
        Public Property PasswordUser As String = String.Empty
        '''<summary>
        ''' Nombre de usuario de la base de datos Welravia
        ''' </summary>
        Public Property WelraviaUser As String = String.Empty
        ''' <summary>
        ''' Nombre de usuario de la base de datos Ebook
        ''' </summary>
        Public Property EbookUser As String = String.Empty
        ''' <summary>
        ''' Contraseña de la base de datos Password
        ''' </summary>
        Public Property PasswordPassword As String = String.Empty
        ''' <summary>
        ''' Contraseña de la base de datos Welravia
        ''' </summary>
        Public Property WelraviaPassword As String = String.Empty
        ''' <summary>
        ''' Contraseña de la base de datos Ebook
        ''' </summary>
        Public Property EbookPassword As String = String.Empty
        ''' <summary>
        ''' Nombre de la configuración del proyecto
        ''' </summary>
        Public Property ConfigurationName As String = String.Empty
        ''' <summary>
        ''' Fecha de creación del proyecto
        ''' </summary>
        Public Property CreationDate() As Date = New Date(1900, 1, 1)
        ''' <summary>
        ''' Nombre del archivo con la imagen del proyecto
        ''' </summary>
        Public Property ImageName() As String = String.Empty
        ''' <summary>
        ''' Numero serial con el cual se despliega el splash
        ''' </summary>
        Public Property IdSerial() As Integer
        ''' <summary>
        ''' Cadena de comentarios acerca del proyecto
        ''' </summary>
        Public Property Comment() As String = String.Empty
        ''' <summary>
        ''' Cadena del código de seguridad del proyecto
        ''' </summary>
        Public Property ProjectKey() As String = String.Empty
        ''' <summary>
        ''' Indica el tipo de categoría del ebook
        ''' </summary>
        Public Property LibraryCategory() As Integer
        ''' <summary>
        ''' Precio del libro
        ''' </summary>
        Public Property LibraryPrice() As Decimal
        ''' <summary>
        ''' Nombre corto del libro
        ''' </summary>
        Public Property LibraryName() As String = String.Empty
        ''' <summary>
        ''' Contiene la version específica del proyecto
        ''' </summary>
        Public Property Exe_Version() As String
        ''' <summary>
        ''' Cadena que contiene el ID del objeto de licencia con el que funciona el proyecto.
        ''' </summary>
        Public Property LicenseObjectId() As String = String.Empty
        ''' <summary>
        ''' Define si el proyecto debe licenciar el servidor local de DA
        ''' </summary>
        Public Property LicenseSerial() As String = String.Empty
        ''' <summary>
        ''' Cadena que contiene el nombre del proyecto
        ''' </summary>
        Public Property ProjectName() As String = String.Empty
        ''' <summary>
        ''' Cadena que contiene el Codigo interno con el cual se definió en el Consorcio
        ''' </summary>
        Public Property ProjectCode() As String = String.Empty
        ''' <summary>
        ''' Servidor de la Base Minetra con los datos de todos los proyectos
        ''' </summary>
        Public Property MinetraServer() As String = String.Empty
        ''' <summary>
        ''' Usuario de la base de datos que contiene los datos del consorcio
        ''' </summary>
        Public Property MinetraUser() As String = String.Empty
        ''' <summary>
        ''' Contraseña del usuario de la base de datos del consorcio
        ''' </summary>
        Public Property MinetraPassword() As String = String.Empty
        ''' <summary>
        ''' Nombre de la base de datos del Minetra
        ''' </summary>
        Public Property MinetraDatabase() As String = String.Empty
        ''' <summary>
        ''' Almacena el consecutivo de proyecto 
        ''' que empleará para crear la secuencia 
        ''' de proyectos de un mismo cliente
        ''' </summary>
        Public Property Consecutivo As Integer

        ''' <exclude />
        Public Class FieldName
            ''' <summary>
            ''' These strings are the stored column names, so renaming a property leaves its key
            ''' unchanged. Id maps to CVE_ENC, while PROJECTID is a separate key with no property of
            ''' that name in this class.
            ''' </summary>
            Public Const Id As String = "CVE_ENC"
            Public Const CreationDate As String = "FHA_ALTA"
            Public Const ProjectId As String = "PROJECTID"
            Public Const ProjectKey As String = "PROJECTKEY"
            Public Const ProjectCode As String = "PROJECTCODE"
            Public Const ProjectName As String = "PROJECTNAME"
            Public Const EbookDatabase As String = "EBOOKDATABASE"
            Public Const EbookPassword As String = "EBOOKPASSWORD"
            Public Const EbookServer As String = "EBOOKSERVER"
            Public Const EbookUser As String = "EBOOKUSER"
            Public Const ConfigDatabase As String = "CONFIGDATABASE"
            Public Const ConfigPassword As String = "CONFIGPASSWORD"
            Public Const ConfigServer As String = "CONFIGSERVER"
            Public Const ConfigUser As String = "CONFIGUSER"
            ''' <summary>
            ''' Each database uses four keys ending in DATABASE, PASSWORD, SERVER and USER. Its
            ''' server, database, user and password properties are read together, so a change to one
            ''' key usually affects the other three.
            ''' </summary>
            Public Const PasswordDatabase As String = "PASSWORDDATABASE"
            Public Const PasswordPassword As String = "PASSWORDPASSWORD"
            Public Const PasswordServer As String = "PASSWORDSERVER"
            Public Const PasswordUser As String = "PASSWORDUSER"
            Public Const MinetraDatabase As String = "MINETRADATABASE"
            Public Const MinetraPassword As String = "MINETRAPASSWORD"
            Public Const MinetraServer As String = "MINETRASERVER"
            Public Const MinetraUser As String = "MINETRAUSER"
            Public Const LicenseObjectId As String = "LICENSEOBJECTID"
            Public Const LicenseSerial As String = "LICENSESERIAL"
            Public Const Consecutivo As String = "CONSECUTIVO"
            ''' <summary>
            ''' The constant is ExeVersion, without the underscore of the property Exe_Version, so a
            ''' search for one name will not find the other.
            ''' </summary>
            Public Const ExeVersion As String = "EXE_VERSION"
        End Class
    End Class
End Namespace
