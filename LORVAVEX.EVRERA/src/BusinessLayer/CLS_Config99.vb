' Keeps server, user, password and database names for a main, a "Pass" and a "Welravia" database,
' plus a licence database, and rebuilds each group's connection string whenever one of its parts
' changes. The main, Pass and Welravia credential setters all go through SetDeclared, which also
' fills blank Pass and Welravia credentials from the main ones. The Db* setters and the licence
' setters rebuild only their own string. One XmlDocument is shared: Read fills it from the file
' (or creates the file from the current fields), ReadConfig copies its values into the fields, and
' Save writes the fields back into it and then writes it out. The constructors only choose the
' file path and reset the fields, so nothing is loaded until Read is called.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports LORVAVEX.EVRERA.DataAccess

Namespace BusinessLayer
''' <summary>
''' Holds the settings for the main, secondary ("Pass") and auxiliary ("Welravia") databases and for
''' the licence database, builds their connection strings, and reads and writes them in an XML file.
''' The connection strings are rebuilt by the setters, so the order in which properties are set
''' matters.
''' </summary>
Public Class CLS_Config99
    ''' <summary>
    ''' Decrypted with AES256_Decrypt each time an instance is created, before any constructor body
    ''' runs; the rest of this class does not use these public CONN_STRING fields again.
    ''' </summary>
    Public CONN_STRING_SIST As String = CLS_Encryption.AES256_Decrypt("DNErD9Gisox1vMwfXcBZ/QQ2x9DAf1yvXww9qxQUCWY6FeaxTGDHpQ+wnMX/TXWhQ7azt+ocVOKmgmx7ZWMBAVzLtMA29CaB14BVrsF7DtbdS+KLKXRJ7KYmqtwHwrpcF")
    ''' <summary>
    ''' Starts empty; unlike the other CONN_STRING fields it gets no encrypted default.
    ''' </summary>
    Public CONN_STRING_PASS As String = String.Empty
    ''' <summary>
    ''' Built from the same encrypted input as CONN_STRING_SIST, so both start out with the same
    ''' value.
    ''' </summary>
    Public CONN_STRING_BOOK As String = CLS_Encryption.AES256_Decrypt("DNErD9Gisox1vMwfXcBZ/QQ2x9DAf1yvXww9qxQUCWY6FeaxTGDHpQ+wnMX/TXWhQ7azt+ocVOKmgmx7ZWMBAVzLtMA29CaB14BVrsF7DtbdS+KLKXRJ7KYmqtwHwrpcF")
    Public CONN_STRING_LICENSE As String = CLS_Encryption.AES256_Decrypt("DNErD9Hsdgd6yRwnZzTJ/XN3m5KTs8cgQsm8xsKKFTJ6RhbpXOOEtD+fxIH/LPWoN6epk+nxIYGicag5TEFITXcMsRM62YzB41RHjwT0fM5dK+VEhAjehbTwlE2=")
    Public CONN_STRING_CFD As String = CLS_Encryption.AES256_Decrypt("DNErD9Gisox1vMwfXcBZ/QQ2x9DAf1yvXww9qxQUCWY6FeaxTGDHpQ+wnMX/TXWhQ7azt+ocVOKmgmx7ZWMBAVzLtMA29CaB14BVruQ7mD1pLzlA9o4np3biMAF/wPT6dYWlb1RIG6x0QqMnlS1Wd8ErxZmty1TctNIkMnQ9JWEK/dJL2JOvcxVgCsGJ2rlUkbPmOb1wO/BItBhOUF/RyTQOEuw==")
    ''' <summary>
    ''' Captures the working directory once, at construction; later changes to
    ''' Environment.CurrentDirectory do not update it.
    ''' </summary>
    Public PATH_STRING As String = Environment.CurrentDirectory
    Public CLAVE_SISTEMA As String = String.Empty
    ''' <summary>
    ''' The single document that Read, CreateXML, LoadXMLSchema, ReadConfig, UpdateConfig and Save
    ''' all work on; it holds no nodes until Read, CreateXML or LoadXMLSchema fills it.
    ''' </summary>
    Private _xd As New Xml.XmlDocument
    ''' <summary>
    ''' Default path used by the parameterless constructor; the other constructors overwrite it
    ''' before LoadDefault runs.
    ''' </summary>
    Private _ConfigFileName As String = Environment.CurrentDirectory & "\Config.xml"

    Public Sub New()
        LoadDefault()
    End Sub

    ''' <summary>
    ''' Puts the file in a Config folder under the executable's folder. For example, SystemName
    ''' "Sales" gives StartupPath\Config\Sales.xml. The file is not opened here.
    ''' </summary>
    Public Sub New(ByVal SystemName As String)
#Disable Warning IDE0059 ' Unnecessary assignment of a value
        _ConfigFileName = Windows.Forms.Application.StartupPath & "\Config\" & SystemName & ".xml"
#Enable Warning IDE0059 ' Unnecessary assignment of a value
        LoadDefault()
    End Sub

    Public Sub New(ByVal SystemName As String, ByVal Path As String)
        ' SystemName is appended directly to whatever mod_path_ returns, and no separator is added
        ' here.
        Path = mod_path_(Path)
#Disable Warning IDE0059 ' Unnecessary assignment of a value
        _ConfigFileName = Path & SystemName & ".xml"
#Enable Warning IDE0059 ' Unnecessary assignment of a value
        LoadDefault()
    End Sub

#Region " Propiedades "

#Region " PI_SERVER_NAME "
    Private _SERVER_NAME As String
    Public Property Server() As String
        Get
            Return _SERVER_NAME
        End Get
        Set(ByVal value As String)
            _SERVER_NAME = value
            ' Each setter for a main, Pass or Welravia server, user or password calls SetDeclared,
            ' so every assignment rebuilds all three connection strings from whatever the other
            ' fields hold at that moment.
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_USERNAME "
    Private _USERNAME As String
    Public Property Username() As String
        Get
            Return _USERNAME
        End Get
        Set(ByVal value As String)
            _USERNAME = value
            ' A non-empty Username switches the main string to the user/password template, and
            ' clearing it switches to the trusted template. For example, Username "" with Server
            ' "SQL01" and DbSystem "Main" formats the trusted template with "Main" first and
            ' "SQL01" second.
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_PASSWORD "
    Private _PASSWORD As String
    Public Property Password() As String
        Get
            Return _PASSWORD
        End Get
        Set(ByVal value As String)
            _PASSWORD = value
            SetDeclared()
        End Set
    End Property
#End Region


#Region " PI_SERVER_NAME_PASS "
    Private _SERVER_PASS As String
    Public Property ServerPassword() As String
        Get
            Return _SERVER_PASS
        End Get
        Set(ByVal value As String)
            ' If value is blank and the main server is set, SetDeclared refills this field at
            ' once, together with the Pass user and password, from the main credentials.
            _SERVER_PASS = value
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_USERNAME_PASS "
    Private _USERNAME_PASS As String
    Public Property UsernamePassword() As String
        Get
            Return _USERNAME_PASS
        End Get
        Set(ByVal value As String)
            ' Set ServerPassword to a non-blank value first. While the Pass server is blank,
            ' SetDeclared copies the main username over this value right after it is stored.
            _USERNAME_PASS = value
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_PASSWORD_PASS "
    Private _PASSWORD_PASS As String
    Public Property PasswordPassword() As String
        Get
            Return _PASSWORD_PASS
        End Get
        Set(ByVal value As String)
            _PASSWORD_PASS = value
            ' Same ordering rule as UsernamePassword: while the Pass server is blank, this value
            ' is replaced by the main password.
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_SERVER_NAME_WELRAVIA "
    Private _SERVER_WELRAVIA As String
    ''' <summary>
    ''' The same copy-from-main rule applies here while ServerWelravia is blank. Set ServerWelravia
    ''' before UsernameWelravia and PasswordWelravia.
    ''' </summary>
    Public Property ServerWelravia() As String
        Get
            Return _SERVER_WELRAVIA
        End Get
        Set(ByVal value As String)
            _SERVER_WELRAVIA = value
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_USERNAME_WELRAVIA "
    Private _USERNAME_WELRAVIA As String
    Public Property UsernameWelravia() As String
        Get
            Return _USERNAME_WELRAVIA
        End Get
        Set(ByVal value As String)
            _USERNAME_WELRAVIA = value
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_PASSWORD_WELRAVIA "
    Private _PASSWORD_WELRAVIA As String
    Public Property PasswordWelravia() As String
        Get
            Return _PASSWORD_WELRAVIA
        End Get
        Set(ByVal value As String)
            _PASSWORD_WELRAVIA = value
            SetDeclared()
        End Set
    End Property
#End Region

#Region " PI_DB_NAME "
    Private _DB_NAME As String
    Public Property DbSystem() As String
        Get
            Return _DB_NAME
        End Get
        Set(ByVal value As String)
            _DB_NAME = value
            ' Only the main string is rebuilt here, because SetDeclared is not called, so the Pass
            ' and Welravia strings stay as they were. A username made only of spaces counts as set
            ' (IsNullOrEmpty) and is trimmed to an empty user, whereas SetDeclared's copy rule
            ' tests IsNullOrWhiteSpace.
            If Not String.IsNullOrEmpty(_USERNAME) Then
                ' The user/password template receives server, user, password and database in that
                ' order, while the trusted template in the Else branch takes database first and
                ' server second; keep both orders in step with the templates.
                _SISTEMA_CONNECTION_STRING = String.Format(PLAINTEXT_CONNECTION_STRING, _SERVER_NAME.Trim(), _USERNAME.Trim(), _PASSWORD.Trim(), _DB_NAME.Trim())
            Else
                _SISTEMA_CONNECTION_STRING = String.Format(TRUSTED_PLAINTEXT_CONNECTION_STRING, _DB_NAME.Trim(), _SERVER_NAME.Trim())
            End If
        End Set
    End Property
#End Region

#Region " PI_DB_NAME_PASS "
    Private _DB_NAME_PASS As String
    Public Property DbPass() As String
        Get
            Return _DB_NAME_PASS
        End Get
        Set(ByVal value As String)
            _DB_NAME_PASS = value
            ' Rebuilds only the Pass string from the Pass fields as they stand, without
            ' SetDeclared's copy from the main credentials.
            If Not String.IsNullOrEmpty(_USERNAME_PASS) Then
                _PASS_CONNECTION_STRING = String.Format(PLAINTEXT_CONNECTION_STRING, _SERVER_PASS.Trim(), _USERNAME_PASS.Trim(), _PASSWORD_PASS.Trim(), _DB_NAME_PASS.Trim())
            Else
                _PASS_CONNECTION_STRING = String.Format(TRUSTED_PLAINTEXT_CONNECTION_STRING, _DB_NAME_PASS.Trim(), _SERVER_PASS.Trim())
            End If
        End Set
    End Property
#End Region

#Region " PI_DB_NAME_WELRAVIA "
    Private _DB_NAME_WELRAVIA As String
    Public Property DbWelravia() As String
        Get
            Return _DB_NAME_WELRAVIA
        End Get
        Set(ByVal value As String)
            _DB_NAME_WELRAVIA = value
            ' Same as DbPass, but for the Welravia string.
            If Not String.IsNullOrEmpty(_USERNAME_WELRAVIA) Then
                _WELRAVIA_CONNECTION_STRING = String.Format(PLAINTEXT_CONNECTION_STRING, _SERVER_WELRAVIA.Trim(), _USERNAME_WELRAVIA.Trim(), _PASSWORD_WELRAVIA.Trim(), _DB_NAME_WELRAVIA.Trim())
            Else
                _WELRAVIA_CONNECTION_STRING = String.Format(TRUSTED_PLAINTEXT_CONNECTION_STRING, _DB_NAME_WELRAVIA.Trim(), _SERVER_WELRAVIA.Trim())
            End If
        End Set
    End Property
#End Region

#Region " PI_LICENCIA_KEY "
    Private _LICENCIA_KEY As String
    Public Property LicenseCode() As String
        Get
            Return _LICENCIA_KEY
        End Get
        Set(ByVal value As String)
            ' The licence code and project properties only carry values to and from the XML file;
            ' setting them rebuilds no connection string.
            _LICENCIA_KEY = value
        End Set
    End Property
#End Region

#Region " PI_LICENCIA_PROYECT_KEY "
    Private _LICENCIA_PROYECT_KEY As String
    Public Property ProjectCode() As String
        Get
            Return _LICENCIA_PROYECT_KEY
        End Get
        Set(ByVal value As String)
            _LICENCIA_PROYECT_KEY = value
        End Set
    End Property
#End Region

#Region " PI_LICENCIA_PROYECT_NAME "
    Private _LICENCIA_PROYECT_NAME As String
    Public Property ProjectName() As String
        Get
            Return _LICENCIA_PROYECT_NAME
        End Get
        Set(ByVal value As String)
            _LICENCIA_PROYECT_NAME = value
        End Set
    End Property
#End Region

#Region " PI_LICENCIA_ObjectId "
    Private _LICENCIA_ObjectId As String
    Public Property LicenseObjectId() As String
        Get
            Return _LICENCIA_ObjectId
        End Get
        Set(ByVal value As String)
            _LICENCIA_ObjectId = value
        End Set
    End Property
#End Region

#Region " PI_LICENCIA_SERIAL "
    Private _LICENCIA_SERIAL As String
    Public Property LicenseSerial() As String
        Get
            Return _LICENCIA_SERIAL
        End Get
        Set(ByVal value As String)
            _LICENCIA_SERIAL = value
        End Set
    End Property
#End Region

#Region " PI_SISTEMA_CONNECTION_STRING "
    Private _SISTEMA_CONNECTION_STRING As String
    Public Property SystemConnectionString() As String
        Get
            Return _SISTEMA_CONNECTION_STRING
        End Get
        Set(ByVal value As String)
            ' A value set here lasts only until the next main, Pass or Welravia credential setter,
            ' DbSystem or ReadConfig, because each of these overwrites it.
            _SISTEMA_CONNECTION_STRING = value
        End Set
    End Property
#End Region

#Region " PI_PASS_CONNECTION_STRING "
    Private _PASS_CONNECTION_STRING As String
    Public Property PassConnectionString() As String
        Get
            Return _PASS_CONNECTION_STRING
        End Get
        Set(ByVal value As String)
            ' Overwritten by the next SetDeclared run or DbPass assignment.
            _PASS_CONNECTION_STRING = value
        End Set
    End Property
#End Region

#Region " PI_WELRAVIA_CONNECTION_STRING "
    Private _WELRAVIA_CONNECTION_STRING As String
    Public Property WelraviaConnectionString() As String
        Get
            Return _WELRAVIA_CONNECTION_STRING
        End Get
        Set(ByVal value As String)
            ' Overwritten by the next SetDeclared run or DbWelravia assignment.
            _WELRAVIA_CONNECTION_STRING = value
        End Set
    End Property
#End Region

#Region " PI_LICENSE_SERVER_NAME "
    Private _LICENSE_SERVER As String
    Public Property LicenseServer() As String
        Get
            Return _LICENSE_SERVER
        End Get
        Set(ByVal value As String)
            _LICENSE_SERVER = value
            ' Each of the four licence setters rebuilds this string by plain concatenation of
            ' trimmed values. For example, server "LS1", user "u", password "p" and database "Lic"
            ' give Server=LS1;User ID=u;Password=p;Database=Lic. There is no trusted form here.
            _LicenseConnectionString = "Server=" + _LICENSE_SERVER.Trim() + ";User ID=" + _LICENSE_USERNAME.Trim() + ";Password=" + _LICENSE_PASSWORD.Trim() + ";Database=" + _DB_LICENCIAS.Trim()
        End Set
    End Property
#End Region

#Region " PI_LICENSE_USERNAME "
    Private _LICENSE_USERNAME As String
    Public Property LicenseUsername() As String
        Get
            Return _LICENSE_USERNAME
        End Get
        Set(ByVal value As String)
            _LICENSE_USERNAME = value
            _LicenseConnectionString = "Server=" + _LICENSE_SERVER.Trim() + ";User ID=" + _LICENSE_USERNAME.Trim() + ";Password=" + _LICENSE_PASSWORD.Trim() + ";Database=" + _DB_LICENCIAS.Trim()
        End Set
    End Property
#End Region

#Region " PI_LICENSE_PASSWORD "
    Private _LICENSE_PASSWORD As String
    Public Property LicensePassword() As String
        Get
            Return _LICENSE_PASSWORD
        End Get
        Set(ByVal value As String)
            _LICENSE_PASSWORD = value
            _LicenseConnectionString = "Server=" + _LICENSE_SERVER.Trim() + ";User ID=" + _LICENSE_USERNAME.Trim() + ";Password=" + _LICENSE_PASSWORD.Trim() + ";Database=" + _DB_LICENCIAS.Trim()
        End Set
    End Property
#End Region

#Region " PI_DB_NAME_LICENSE "
    Private _DB_LICENCIAS As String
    Public Property DbLicense() As String
        Get
            Return _DB_LICENCIAS
        End Get
        Set(ByVal value As String)
            _DB_LICENCIAS = value
            _LicenseConnectionString = "Server=" + _LICENSE_SERVER.Trim() + ";User ID=" + _LICENSE_USERNAME.Trim() + ";Password=" + _LICENSE_PASSWORD.Trim() + ";Database=" + _DB_LICENCIAS.Trim()
        End Set
    End Property
#End Region

#Region " PI_LICENSE_CONNECTION_STRING "
    Private _LicenseConnectionString As String
    ''' <summary>
    ''' Empty after construction, even though LoadDefault fills the four licence fields. It gets a
    ''' value only when a licence setter runs or ReadConfig finishes.
    ''' </summary>
    Public ReadOnly Property LicenseConnectionString() As String
        Get
            Return _LicenseConnectionString
        End Get
    End Property
#End Region

    Public Property ConfigFileName() As String
        Get
            Return _ConfigFileName
        End Get
        Set(ByVal value As String)
            ' Changing the path reloads nothing; the next Read or Save simply uses the new file.
            _ConfigFileName = value
        End Set
    End Property

#End Region

#Region " Metodos Privados "
    ''' <summary>
    ''' Every field becomes empty except the four licence fields, which get built-in decrypted
    ''' defaults. No connection string is built here, so all four read as empty until a setter or
    ''' Read runs.
    ''' </summary>
    Private Sub LoadDefault()
        _SERVER_NAME = String.Empty
        _SERVER_PASS = String.Empty
        _SERVER_WELRAVIA = String.Empty
        _USERNAME = String.Empty
        _USERNAME_PASS = String.Empty
        _USERNAME_WELRAVIA = String.Empty
        _PASSWORD = String.Empty
        _PASSWORD_PASS = String.Empty
        _PASSWORD_WELRAVIA = String.Empty
        _DB_NAME = String.Empty
        _DB_NAME_PASS = String.Empty
        _DB_NAME_WELRAVIA = String.Empty
        _SISTEMA_CONNECTION_STRING = String.Empty
        _PASS_CONNECTION_STRING = String.Empty
        _WELRAVIA_CONNECTION_STRING = String.Empty
        _LICENSE_SERVER = CLS_Encryption.AES256_Decrypt("DNErD9Xqcpj8jZdpOlAN/QO3r3EVv0bhSzy2irPYBFE2NuixJTIUpZ+ryYD/TSXoQ8eja+asKMEkyie0BQGOSWvDgRR41QkY31NLeuDqBA8s0ftqxBwkfR+glynr==")
        _LICENSE_USERNAME = CLS_Encryption.AES256_Decrypt("DNErD9Vlcla0fMdnHsGO/NL3p5INr2ezDls4ckWMPPK6PrmbNMYOdI+gjWB/PAVwQ0gdv+vgTLBazza9PNXQTBoQoXW50NsD60FInhGqd18gnvWxaNuPIA2lkZu=")
        _LICENSE_PASSWORD = CLS_Encryption.AES256_Decrypt("DNErD9Xjwir8nYetKlQS/IF2g5MTr2ooYdc8twXMDRL1RbjnFFEUaE+knSX/UFJkI4wih+fgBGEuwtw5FYBTZMaDcJX28AcL00RWyuNFE06s72kvfn/eWxqT0mw=")
        _DB_LICENCIAS = CLS_Encryption.AES256_Decrypt("DNErD9Gisox1vMwfXcBZ/QQ2x9DAf1yvXww9qxQUCWY6FeaxTGDHpQ+wnMX/TXWhQ7azt+ocVOKmgmx7ZWMBAVzLtMA29CaB14BVsgJJ6jtVX17VTArGFAvneyI=")
        _LicenseConnectionString = String.Empty
        _LICENCIA_KEY = String.Empty
        _LICENCIA_PROYECT_KEY = String.Empty
        _LICENCIA_PROYECT_NAME = String.Empty
        _LICENCIA_ObjectId = String.Empty
        _LICENCIA_SERIAL = String.Empty
    End Sub

    Private Sub SetDeclared()
        ' The order matters. The main string is built first, blank Pass and Welravia servers are
        ' then filled from the main credentials, and only after that are the Pass and Welravia
        ' strings built, so the copied values appear in them.
        If Not String.IsNullOrEmpty(_USERNAME) Then
            _SISTEMA_CONNECTION_STRING = String.Format(PLAINTEXT_CONNECTION_STRING, _SERVER_NAME.Trim(), _USERNAME.Trim(), _PASSWORD.Trim(), _DB_NAME.Trim())
        Else
            _SISTEMA_CONNECTION_STRING = String.Format(TRUSTED_PLAINTEXT_CONNECTION_STRING, _DB_NAME.Trim(), _SERVER_NAME.Trim())
        End If
        ' Only a blank Pass server triggers the copy, and server, user and password are copied
        ' together; the Pass database name is never copied. For example, Server " SQL01 " with a
        ' blank Pass server leaves "SQL01" in ServerPassword, and a later Server "SQL02" leaves
        ' ServerPassword at "SQL01" because it is no longer blank.
        If String.IsNullOrWhiteSpace(_SERVER_PASS) Then
            _SERVER_PASS = If(String.IsNullOrWhiteSpace(_SERVER_NAME), String.Empty, _SERVER_NAME.Trim())
            _USERNAME_PASS = If(String.IsNullOrWhiteSpace(_USERNAME), String.Empty, _USERNAME.Trim())
            _PASSWORD_PASS = If(String.IsNullOrWhiteSpace(_PASSWORD), String.Empty, _PASSWORD.Trim())
        End If
        If Not String.IsNullOrEmpty(_USERNAME_PASS) Then
            _PASS_CONNECTION_STRING = String.Format(PLAINTEXT_CONNECTION_STRING, _SERVER_PASS.Trim(), _USERNAME_PASS.Trim(), _PASSWORD_PASS.Trim(), _DB_NAME_PASS.Trim())
        Else
            _PASS_CONNECTION_STRING = String.Format(TRUSTED_PLAINTEXT_CONNECTION_STRING, _DB_NAME_PASS.Trim(), _SERVER_PASS.Trim())
        End If
        ' Same copy rule for Welravia; its database name is likewise never copied from DbSystem.
        If String.IsNullOrWhiteSpace(_SERVER_WELRAVIA) Then
            _SERVER_WELRAVIA = If(String.IsNullOrWhiteSpace(_SERVER_NAME), String.Empty, _SERVER_NAME.Trim())
            _USERNAME_WELRAVIA = If(String.IsNullOrWhiteSpace(_USERNAME), String.Empty, _USERNAME.Trim())
            _PASSWORD_WELRAVIA = If(String.IsNullOrWhiteSpace(_PASSWORD), String.Empty, _PASSWORD.Trim())
        End If
        If Not String.IsNullOrEmpty(_USERNAME_WELRAVIA) Then
            _WELRAVIA_CONNECTION_STRING = String.Format(PLAINTEXT_CONNECTION_STRING, _SERVER_WELRAVIA.Trim(), _USERNAME_WELRAVIA.Trim(), _PASSWORD_WELRAVIA.Trim(), _DB_NAME_WELRAVIA.Trim())
        Else
            _WELRAVIA_CONNECTION_STRING = String.Format(TRUSTED_PLAINTEXT_CONNECTION_STRING, _DB_NAME_WELRAVIA.Trim(), _SERVER_WELRAVIA.Trim())
        End If
    End Sub
#End Region

#Region " Config File Methods "
    ''' <summary>
    ''' Loads the file with XmlDocument.Load, so it expects plain XML rather than the whole-file
    ''' encrypted text that Read writes. When the file is missing, the schema is written
    ''' unencrypted.
    ''' </summary>
    Private Sub CreateXML()
        If File.Exists(_ConfigFileName) Then
            _xd.Load(_ConfigFileName)
            ReadConfig()
        Else
            LoadXMLSchema()
            _xd.Save(_ConfigFileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes the fields into the loaded document and saves it as plain XML; each value inside is
    ''' still encrypted by EncryptValue.
    ''' </summary>
    Private Sub SaveXML()
        UpdateConfig()
        _xd.Save(_ConfigFileName)
    End Sub

    Public Sub Read()
        Dim strXml As String

        ' The file may hold either the whole document encrypted with AES256_Encrypt or plain XML.
        ' Text the helper reports as Base64 is decrypted first, and anything else is parsed as it
        ' is; text that is not well-formed XML makes LoadXml throw.
        If File.Exists(_ConfigFileName) Then
            strXml = File.ReadAllText(_ConfigFileName)
            If Funciones.IsBase64String(strXml) Then
                strXml = CLS_Encryption.AES256_Decrypt(strXml)
            End If
            _xd.LoadXml(strXml)
            ReadConfig()
        Else
            ' With no file, a document is built from the current fields, which are the defaults
            ' right after construction, and written whole-file encrypted. The fields are left
            ' untouched and no connection string is rebuilt.
            LoadXMLSchema()
            strXml = _xd.InnerXml
            strXml = CLS_Encryption.AES256_Encrypt(strXml)
            File.WriteAllText(_ConfigFileName, strXml)
        End If
    End Sub

    Public Sub Save()
        ' Needs Read or LoadXMLSchema first, because WriteValue skips missing nodes. On an empty
        ' document nothing is updated and InnerXml is what gets written. The output is always
        ' plain XML text, so the next Read takes the non-Base64 branch.
        UpdateConfig()
        File.WriteAllText(_ConfigFileName, _xd.InnerXml)
    End Sub

#Region " Xml Schema Methods "
    Public Sub LoadXMLSchema()
        ' Builds the whole document from the current fields, passing each value through
        ' EncryptValue. Element names must match the keys used by ReadConfig and UpdateConfig
        ' exactly, including servernamwelravia, passwordstuder and licenseobjecid; otherwise reads
        ' fall back to empty and writes are skipped.
        Dim xmlSchema As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8"" ?>")
        xmlSchema.Append("<Configuration>")
        ' This DBConfig/Database element is created, but no method in this class reads or writes
        ' it.
        xmlSchema.Append("<DBConfig>")
        xmlSchema.Append("<Database/>")
        xmlSchema.Append("</DBConfig>")
        xmlSchema.Append("<DBSconfig>")
        xmlSchema.AppendFormat("<servername><Database value=""" & EncryptValue(_SERVER_NAME) & """/></servername>", "dic")
        xmlSchema.AppendFormat("<username><Database value=""" & EncryptValue(_USERNAME) & """/></username>", "dic")
        xmlSchema.AppendFormat("<password><Database value=""" & EncryptValue(_PASSWORD) & """/></password>", "dic")
        xmlSchema.AppendFormat("<servernamepass><Database value=""" & EncryptValue(_SERVER_PASS) & """/></servernamepass>", "dic")
        xmlSchema.AppendFormat("<usernamepass><Database value=""" & EncryptValue(_USERNAME_PASS) & """/></usernamepass>", "dic")
        xmlSchema.AppendFormat("<passwordpass><Database value=""" & EncryptValue(_PASSWORD_PASS) & """/></passwordpass>", "dic")
        xmlSchema.AppendFormat("<servernamwelravia><Database value=""" & EncryptValue(_SERVER_WELRAVIA) & """/></servernamwelravia>", "dic")
        xmlSchema.AppendFormat("<usernamwelravia><Database value=""" & EncryptValue(_USERNAME_WELRAVIA) & """/></usernamwelravia>", "dic")
        xmlSchema.AppendFormat("<passwordstuder><Database value=""" & EncryptValue(_PASSWORD_WELRAVIA) & """/></passwordstuder>", "dic")
        xmlSchema.AppendFormat("<dbname><Database value=""" & EncryptValue(_DB_NAME) & """/></dbname>", "dic")
        xmlSchema.AppendFormat("<dbnamepass><Database value=""" & EncryptValue(_DB_NAME_PASS) & """/></dbnamepass>", "dic")
        xmlSchema.AppendFormat("<dbnamwelravia><Database value=""" & EncryptValue(_DB_NAME_WELRAVIA) & """/></dbnamwelravia>", "dic")
        xmlSchema.AppendFormat("<licensecode><Database value=""" & EncryptValue(_LICENCIA_KEY) & """/></licensecode>", "dic")
        xmlSchema.AppendFormat("<projectcode><Database value=""" & EncryptValue(_LICENCIA_PROYECT_KEY) & """/></projectcode>", "dic")
        xmlSchema.AppendFormat("<projectname><Database value=""" & EncryptValue(_LICENCIA_PROYECT_NAME) & """/></projectname>", "dic")
        xmlSchema.AppendFormat("<licenseobjecid><Database value=""" & EncryptValue(_LICENCIA_ObjectId) & """/></licenseobjecid>", "dic")
        xmlSchema.AppendFormat("<licenseserial><Database value=""" & EncryptValue(_LICENCIA_SERIAL) & """/></licenseserial>", "dic")
        xmlSchema.Append("</DBSconfig>")

        ' The licence block reuses the names servername, username and password under a different
        ' parent, so ReadValue and WriteValue rely on the parent name to tell the two blocks
        ' apart.
        xmlSchema.Append("<LicenseManagement>")
        xmlSchema.AppendFormat("<servername><Database value=""" & EncryptValue(_LICENSE_SERVER) & """/></servername>", "dic")
        xmlSchema.AppendFormat("<username><Database value=""" & EncryptValue(_LICENSE_USERNAME) & """/></username>", "dic")
        xmlSchema.AppendFormat("<password><Database value=""" & EncryptValue(_LICENSE_PASSWORD) & """/></password>", "dic")
        xmlSchema.AppendFormat("<database><Database value=""" & EncryptValue(_DB_LICENCIAS) & """/></database>", "dic")
        xmlSchema.Append("</LicenseManagement>")
        xmlSchema.Append("</Configuration>")


        ' Replaces whatever _xd held before, dropping any document loaded earlier.
        _xd.LoadXml(xmlSchema.ToString())
    End Sub

    ''' <summary>
    ''' Looks up Configuration/parentNode/keyName/Database. A missing node yields defaultValue. A node without a
    ''' value attribute throws NullReferenceException.
    ''' </summary>
    Private Function ReadValue(parentNode As String, keyName As String, defaultValue As String) As String
        ' The path is evaluated from the document, so the root element must be named
        ' Configuration, and only the first match is used.
        Dim node As Xml.XmlNode = _xd.SelectSingleNode("Configuration/" & parentNode & "/" & keyName & "/Database")
        Dim val As String
        If Not node Is Nothing Then
            val = node.Attributes("value").InnerText
        Else
            val = defaultValue
        End If
        Return val
    End Function

    Private Sub WriteValue(parentNode As String, keyName As String, value As String)
        ' A missing path is ignored without error, while a node without a value attribute throws
        ' NullReferenceException.
        Dim node As Xml.XmlNode = _xd.SelectSingleNode("Configuration/" & parentNode & "/" & keyName & "/Database")
        If Not node Is Nothing Then
            node.Attributes("value").InnerText = value
        End If
    End Sub
#End Region

    Public Function Copy() As CLS_Config99
        ' Returns the result of CLS_Reflection.CopyPropertyValues for this instance, cast to this
        ' class; CType throws InvalidCastException if that result is of another type.
        Return CType(CLS_Reflection.CopyPropertyValues(Me), CLS_Config99)
    End Function

    ''' <summary>
    ''' Writes the fields into nodes that already exist, encrypting each value separately; no nodes
    ''' are added, so a key missing from the document stays missing.
    ''' </summary>
    Private Sub UpdateConfig()
        WriteValue("DBSconfig", "servername", EncryptValue(_SERVER_NAME))
        WriteValue("DBSconfig", "username", EncryptValue(_USERNAME))
        WriteValue("DBSconfig", "password", EncryptValue(_PASSWORD))
        WriteValue("DBSconfig", "servernamepass", EncryptValue(_SERVER_PASS))
        WriteValue("DBSconfig", "usernamepass", EncryptValue(_USERNAME_PASS))
        WriteValue("DBSconfig", "passwordpass", EncryptValue(_PASSWORD_PASS))
        WriteValue("DBSconfig", "servernamwelravia", EncryptValue(_SERVER_WELRAVIA))
        WriteValue("DBSconfig", "usernamwelravia", EncryptValue(_USERNAME_WELRAVIA))
        WriteValue("DBSconfig", "passwordstuder", EncryptValue(_PASSWORD_WELRAVIA))
        WriteValue("DBSconfig", "dbname", EncryptValue(_DB_NAME))
        WriteValue("DBSconfig", "dbnamepass", EncryptValue(_DB_NAME_PASS))
        WriteValue("DBSconfig", "dbnamwelravia", EncryptValue(_DB_NAME_WELRAVIA))
        WriteValue("DBSconfig", "licensecode", EncryptValue(_LICENCIA_KEY))
        WriteValue("DBSconfig", "projectcode", EncryptValue(_LICENCIA_PROYECT_KEY))
        WriteValue("DBSconfig", "projectname", EncryptValue(_LICENCIA_PROYECT_NAME))
        WriteValue("DBSconfig", "licenseobjecid", EncryptValue(_LICENCIA_ObjectId))
        WriteValue("DBSconfig", "licenseserial", EncryptValue(_LICENCIA_SERIAL))
        WriteValue("LicenseManagement", "servername", EncryptValue(_LICENSE_SERVER))
        WriteValue("LicenseManagement", "username", EncryptValue(_LICENSE_USERNAME))
        WriteValue("LicenseManagement", "password", EncryptValue(_LICENSE_PASSWORD))
        WriteValue("LicenseManagement", "database", EncryptValue(_DB_LICENCIAS))
    End Sub

    Private Sub ReadConfig()
        'SISTEMA
        Dim parentNode As String = "DBSconfig"
        ' Fields are assigned directly rather than through the setters, so no rebuild happens per
        ' value; SetDeclared runs once, after all main, Pass and Welravia values are in place.
        Dim value As String = ReadValue(parentNode, "servername", String.Empty)
        ' A missing node and a value that cannot be decrypted both end up as an empty string, so a
        ' damaged file becomes blank settings rather than an error.
        value = DecryptValue(value)
        _SERVER_NAME = value

        value = ReadValue(parentNode, "username", String.Empty)
        value = DecryptValue(value)
        _USERNAME = value

        value = ReadValue(parentNode, "password", String.Empty)
        value = DecryptValue(value)
        _PASSWORD = value

        'PASS
        value = ReadValue(parentNode, "servernamepass", String.Empty)
        value = DecryptValue(value)
        _SERVER_PASS = value

        value = ReadValue(parentNode, "usernamepass", String.Empty)
        value = DecryptValue(value)
        _USERNAME_PASS = value

        value = ReadValue(parentNode, "passwordpass", String.Empty)
        value = DecryptValue(value)
        _PASSWORD_PASS = value

        'WELRAVIA
        value = ReadValue(parentNode, "servernamwelravia", String.Empty)
        value = DecryptValue(value)
        _SERVER_WELRAVIA = value

        value = ReadValue(parentNode, "usernamwelravia", String.Empty)
        value = DecryptValue(value)
        _USERNAME_WELRAVIA = value

        value = ReadValue(parentNode, "passwordstuder", String.Empty)
        value = DecryptValue(value)
        _PASSWORD_WELRAVIA = value

        value = ReadValue(parentNode, "dbname", String.Empty)
        value = DecryptValue(value)
        _DB_NAME = value

        value = ReadValue(parentNode, "dbnamepass", String.Empty)
        value = DecryptValue(value)
        _DB_NAME_PASS = value

        value = ReadValue(parentNode, "dbnamwelravia", String.Empty)
        value = DecryptValue(value)
        _DB_NAME_WELRAVIA = value

        value = ReadValue(parentNode, "licensecode", String.Empty)
        value = DecryptValue(value)
        _LICENCIA_KEY = value

        value = ReadValue(parentNode, "projectcode", String.Empty)
        value = DecryptValue(value)
        _LICENCIA_PROYECT_KEY = value

        value = ReadValue(parentNode, "projectname", String.Empty)
        value = DecryptValue(value)
        _LICENCIA_PROYECT_NAME = value

        value = ReadValue(parentNode, "licenseobjecid", String.Empty)
        value = DecryptValue(value)
        _LICENCIA_ObjectId = value

        value = ReadValue(parentNode, "licenseserial", String.Empty)
        value = DecryptValue(value)
        _LICENCIA_SERIAL = value
        ' If the stored Pass or Welravia server is blank, this call copies the main credentials
        ' into that group, overwriting the user and password just read for it.
        SetDeclared()

        parentNode = "LicenseManagement"
        value = ReadValue(parentNode, "servername", String.Empty)
        value = DecryptValue(value)
        _LICENSE_SERVER = value

        value = ReadValue(parentNode, "username", String.Empty)
        value = DecryptValue(value)
        _LICENSE_USERNAME = value

        value = ReadValue(parentNode, "password", String.Empty)
        value = DecryptValue(value)
        _LICENSE_PASSWORD = value

        value = ReadValue(parentNode, "database", String.Empty)
        value = DecryptValue(value)
        _DB_LICENCIAS = value

        ' Built here because the four licence values above were assigned without going through
        ' their setters.
        _LicenseConnectionString = "Server=" + _LICENSE_SERVER.Trim() + ";User ID=" + _LICENSE_USERNAME.Trim() + ";Password=" + _LICENSE_PASSWORD.Trim() + ";Database=" + _DB_LICENCIAS.Trim()
    End Sub

    Private Function EncryptValue(value As String) As String
        ' Each value uses Encrypt/Decrypt, which are separate from the AES256_ routines that Read
        ' applies to the whole file.
        Return CLS_Encryption.Encrypt(value)
    End Function

    Private Function DecryptValue(value As String) As String
        ' Any exception from Decrypt, including one caused by malformed input, is caught and
        ' turned into an empty string, which later reads as an unset field.
        Try
            Return CLS_Encryption.Decrypt(value)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function


#End Region

#Region " Test Database Connections "
    Public Function VerifyConnectionToDatabases() As Boolean
        ' Checks the main, Pass and Welravia strings in that order and stops at the first failure;
        ' the licence string is not checked. The function never returns False: it returns True on
        ' success, and any failure, including an exception from SqlHelper itself, ends in a thrown
        ' Exception.
        Try
            If Not SqlHelper.VerifyDatabaseConnection(SystemConnectionString) Then
                Throw New Exception("No se puede validar la conexión a la Base de Datos")
            End If
            If Not SqlHelper.VerifyDatabaseConnection(PassConnectionString) Then
                Throw New Exception("No se puede validar la conexión a la Base de Datos")
            End If
            If Not SqlHelper.VerifyDatabaseConnection(WelraviaConnectionString) Then
                Throw New Exception("No se puede validar la conexión a la Base de Datos")
            End If
            Return True
        Catch ex As Exception
            ' The message is printed to the console and rethrown as a new Exception holding only
            ' this text; the original exception is not attached as InnerException.
            Dim msg As String = String.Format("La conexión a las Bases de Datos no ha sido configurada:" + vbNewLine & "{0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function
#End Region

End Class
End Namespace
