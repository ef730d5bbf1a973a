' Defines the XML message shapes exchanged with the license web service: a SOAP header carrying a
' user name and password, four record classes for clients, folio movements, licenses and projects,
' and three two-member enums. Every property only gets or sets its private field. No member
' validates, computes or links anything, and ids such as ClientId and LicenseId are bare numbers
' that nothing here resolves. XmlSerializer writes the public properties as child elements on send
' and fills them back on receipt, using the XML namespace set on each type, which has to match the
' service's namespace for elements to bind. Value-type members have no companion Specified flags,
' so they are always written, even when never set.
Option Strict Off
Option Explicit On


Namespace MinetraMxLicenseService
    
    ''' <summary>
    ''' IsNullable:=false on XmlRoot means this header is never written as an xsi:nil element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Public Class AuthSoapHd
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Written into the header exactly as assigned. A Nothing value is left out of the XML, and
        ''' the receiving side then reads Nothing.
        ''' </summary>
        Private userNameField As String
        
        ''' <summary>
        ''' Stored and serialized as given. Nothing in this class hashes, trims or encodes the value
        ''' before it is sent.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' Backs AnyAttr. It stays Nothing until the serializer finds unmatched attributes or a
        ''' caller assigns an array.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        ''' <summary>
        ''' On receipt, any attribute on the header element that matches no property lands here
        ''' instead of being dropped. On send, every entry is written back as an attribute. Example:
        ''' a header that arrives with one extra attribute yields a one-element array.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Client record. Its Integer, Date and enum fields are always serialized, because none has a
    ''' Specified flag. A new instance therefore sends Id 0, ParentId 0, CreationDate
    ''' 0001-01-01T00:00:00 and ClientType Normal.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ClientInfo
        
        Private idField As Integer
        
        Private codeField As String
        
        Private nameField As String
        
        Private addressField As String
        
        Private emailField As String
        
        ''' <summary>
        ''' Client password, kept in a plain string like the other fields. A Nothing value is left
        ''' out of the XML rather than sent as an empty element.
        ''' </summary>
        Private passwordField As String
        
        Private commentsField As String
        
        Private creationDateField As Date
        
        ''' <summary>
        ''' Is 0 when unset. Because 0 is always written, nothing in the message separates a client
        ''' with no parent from one whose ParentId was never assigned.
        ''' </summary>
        Private parentIdField As Integer
        
        ''' <summary>
        ''' Uses the same eClientType enum as CLS_LicenseInfo.ClientType. Nothing copies one value
        ''' to the other, so the two records can disagree.
        ''' </summary>
        Private clientTypeField As eClientType
        
        Private phoneNumberField As String
        
        ''' <summary>
        ''' Like every property in these classes, this gets or sets its field directly with no range
        ''' or null check. Negative or duplicate ids pass through unchanged.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property Address() As String
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
            End Set
        End Property
        
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        Public Property Comments() As String
            Get
                Return Me.commentsField
            End Get
            Set
                Me.commentsField = value
            End Set
        End Property
        
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        Public Property ParentId() As Integer
            Get
                Return Me.parentIdField
            End Get
            Set
                Me.parentIdField = value
            End Set
        End Property
        
        Public Property ClientType() As eClientType
            Get
                Return Me.clientTypeField
            End Get
            Set
                Me.clientTypeField = value
            End Set
        End Property
        
        Public Property PhoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Folio movement record. Unlike Id, the numeric ids and amounts here are Single, which stores
    ''' whole numbers exactly only up to 16,777,216. An IdLicencia of 16,777,217 is stored as
    ''' 16,777,216, and amounts keep about seven significant digits.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_FoliosControlInfo
        
        Private idField As Integer
        
        Private idLicenciaField As Single
        
        Private idProductoField As Single
        
        Private cargoField As Single
        
        Private creditoField As Single
        
        Private referenciaField As String
        
        Private origenField As String
        
        Private usrMovimientoField As String
        
        Private orderIdField As Single
        
        Private descLicenciaField As String
        
        Private descProductoField As String
        
        ''' <summary>
        ''' Declared in lowercase, so the element is named id, not Id as in the other records. XML
        ''' names are case-sensitive, so renaming the property changes the element the service
        ''' receives.
        ''' </summary>
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property IdLicencia() As Single
            Get
                Return Me.idLicenciaField
            End Get
            Set
                Me.idLicenciaField = value
            End Set
        End Property
        
        Public Property IdProducto() As Single
            Get
                Return Me.idProductoField
            End Get
            Set
                Me.idProductoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Cargo and Credito are separate Single values. Nothing here requires either to be zero or
        ''' computes a balance from the pair.
        ''' </summary>
        Public Property Cargo() As Single
            Get
                Return Me.cargoField
            End Get
            Set
                Me.cargoField = value
            End Set
        End Property
        
        Public Property Credito() As Single
            Get
                Return Me.creditoField
            End Get
            Set
                Me.creditoField = value
            End Set
        End Property
        
        Public Property Referencia() As String
            Get
                Return Me.referenciaField
            End Get
            Set
                Me.referenciaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Origen, Referencia and UsrMovimiento are free text, with no length or format check in
        ''' this class.
        ''' </summary>
        Public Property Origen() As String
            Get
                Return Me.origenField
            End Get
            Set
                Me.origenField = value
            End Set
        End Property
        
        Public Property UsrMovimiento() As String
            Get
                Return Me.usrMovimientoField
            End Get
            Set
                Me.usrMovimientoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Single like IdLicencia, so the same 16,777,216 limit on exact whole numbers applies to
        ''' order ids.
        ''' </summary>
        Public Property OrderId() As Single
            Get
                Return Me.orderIdField
            End Get
            Set
                Me.orderIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DescLicencia and DescProducto are text carried alongside IdLicencia and IdProducto.
        ''' Nothing here keeps a description in step with its id.
        ''' </summary>
        Public Property DescLicencia() As String
            Get
                Return Me.descLicenciaField
            End Get
            Set
                Me.descLicenciaField = value
            End Set
        End Property
        
        Public Property DescProducto() As String
            Get
                Return Me.descProductoField
            End Get
            Set
                Me.descProductoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' License record. A new instance reads Status Active, LicenseType Demo, every date 0001-01-01
    ''' and every flag False, because these are the type defaults and the first enum members, and
    ''' all of them are always serialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_LicenseInfo
        
        Private idField As Integer
        
        ''' <summary>
        ''' SerialKey and LicenseKey are separate strings. No member derives one from the other or
        ''' checks their format.
        ''' </summary>
        Private serialKeyField As String
        
        ''' <summary>
        ''' Numeric link to a client's Id. Nothing here looks the client up, so a wrong id is sent
        ''' as it is.
        ''' </summary>
        Private clientIdField As Integer
        
        Private creationDateField As Date
        
        Private expirationDateField As Date
        
        Private maximumProjectsField As Integer
        
        Private maximumUsersField As Integer
        
        ''' <summary>
        ''' Status is stored, not computed. Nothing here sets Expired once ExpirationDate has
        ''' passed, so a record can read Active with an old ExpirationDate.
        ''' </summary>
        Private statusField As eStatus
        
        ''' <summary>
        ''' VerificationDate is independent of the other two dates. No order among CreationDate,
        ''' VerificationDate and ExpirationDate is enforced.
        ''' </summary>
        Private verificationDateField As Date
        
        Private licenseTypeField As eType
        
        Private licenseKeyField As String
        
        ''' <summary>
        ''' Defaults to False, so a new instance reports the license as already used unless a caller
        ''' sets it to True before sending.
        ''' </summary>
        Private hasNeverBeenUsedField As Boolean
        
        ''' <summary>
        ''' SecurityCode, SecretQuestion and SecretAnswer are strings that are stored and sent
        ''' exactly as assigned.
        ''' </summary>
        Private securityCodeField As String
        
        Private emailField As String
        
        Private secretQuestionField As String
        
        Private secretAnswerField As String
        
        ''' <summary>
        ''' IsLibrary and LibraryName are not tied together. LibraryName may be set while IsLibrary
        ''' is False, or left Nothing while it is True.
        ''' </summary>
        Private isLibraryField As Boolean
        
        Private libraryNameField As String
        
        Private commentField As String
        
        ''' <summary>
        ''' A bare flag. Nothing here limits how many licenses carry it.
        ''' </summary>
        Private isMasterField As Boolean
        
        ''' <summary>
        ''' Uses the same enum as CLS_ClientInfo.ClientType, and no code here copies it, so it can
        ''' differ from the owning client's value.
        ''' </summary>
        Private clientTypeField As eClientType
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property SerialKey() As String
            Get
                Return Me.serialKeyField
            End Get
            Set
                Me.serialKeyField = value
            End Set
        End Property
        
        Public Property ClientId() As Integer
            Get
                Return Me.clientIdField
            End Get
            Set
                Me.clientIdField = value
            End Set
        End Property
        
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        Public Property ExpirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        Public Property MaximumProjects() As Integer
            Get
                Return Me.maximumProjectsField
            End Get
            Set
                Me.maximumProjectsField = value
            End Set
        End Property
        
        Public Property MaximumUsers() As Integer
            Get
                Return Me.maximumUsersField
            End Get
            Set
                Me.maximumUsersField = value
            End Set
        End Property
        
        Public Property Status() As eStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property VerificationDate() As Date
            Get
                Return Me.verificationDateField
            End Get
            Set
                Me.verificationDateField = value
            End Set
        End Property
        
        Public Property LicenseType() As eType
            Get
                Return Me.licenseTypeField
            End Get
            Set
                Me.licenseTypeField = value
            End Set
        End Property
        
        Public Property LicenseKey() As String
            Get
                Return Me.licenseKeyField
            End Get
            Set
                Me.licenseKeyField = value
            End Set
        End Property
        
        Public Property HasNeverBeenUsed() As Boolean
            Get
                Return Me.hasNeverBeenUsedField
            End Get
            Set
                Me.hasNeverBeenUsedField = value
            End Set
        End Property
        
        Public Property SecurityCode() As String
            Get
                Return Me.securityCodeField
            End Get
            Set
                Me.securityCodeField = value
            End Set
        End Property
        
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property SecretQuestion() As String
            Get
                Return Me.secretQuestionField
            End Get
            Set
                Me.secretQuestionField = value
            End Set
        End Property
        
        Public Property SecretAnswer() As String
            Get
                Return Me.secretAnswerField
            End Get
            Set
                Me.secretAnswerField = value
            End Set
        End Property
        
        Public Property IsLibrary() As Boolean
            Get
                Return Me.isLibraryField
            End Get
            Set
                Me.isLibraryField = value
            End Set
        End Property
        
        Public Property LibraryName() As String
            Get
                Return Me.libraryNameField
            End Get
            Set
                Me.libraryNameField = value
            End Set
        End Property
        
        Public Property Comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        Public Property IsMaster() As Boolean
            Get
                Return Me.isMasterField
            End Get
            Set
                Me.isMasterField = value
            End Set
        End Property
        
        Public Property ClientType() As eClientType
            Get
                Return Me.clientTypeField
            End Get
            Set
                Me.clientTypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Project record holding three parallel sets of server, database, user and password strings,
    ''' one each for Password, Welravia and Ebook. No member checks that a set is complete.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProjectInfo
        
        ''' <summary>
        ''' Project id. Like ClientId and LicenseId, it is a plain Integer that defaults to 0 and is
        ''' always serialized.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Numeric link to a client's Id. It is not resolved or checked here.
        ''' </summary>
        Private clientIdField As Integer
        
        Private passwordServerField As String
        
        Private welraviaServerField As String
        
        Private ebookServerField As String
        
        Private passwordDatabaseField As String
        
        ''' <summary>
        ''' Backing field for the WelraviaDatabsase property. Keep its spelling paired with that
        ''' property when editing.
        ''' </summary>
        Private welraviaDatabsaseField As String
        
        Private ebookDatabaseField As String
        
        Private passwordUserField As String
        
        Private welraviaUserField As String
        
        Private ebookUserField As String
        
        ''' <summary>
        ''' Password of the Password set, read through PasswordPassword. Like its Welravia and Ebook
        ''' counterparts, it is stored and serialized unchanged.
        ''' </summary>
        Private passwordPasswordField As String
        
        Private welraviaPasswordField As String
        
        Private ebookPasswordField As String
        
        Private configurationNameField As String
        
        ''' <summary>
        ''' Unset, this is sent as 0001-01-01T00:00:00, the Date default.
        ''' </summary>
        Private creationDateField As Date
        
        ''' <summary>
        ''' Integer reference to a license's Id. LicenseObjectId and SerialKey below carry other
        ''' license identifiers, and nothing keeps the three consistent.
        ''' </summary>
        Private licenseIdField As Integer
        
        Private commentField As String
        
        Private projectCodeField As String
        
        ''' <summary>
        ''' A bare Integer with no enum to limit it, so any number, including 0 and negatives, is
        ''' accepted.
        ''' </summary>
        Private libraryCategoryField As Integer
        
        ''' <summary>
        ''' Decimal keeps the price exact in base ten: 19.99 stays 19.99, unlike the Single amounts
        ''' in CLS_FoliosControlInfo.
        ''' </summary>
        Private libraryPriceField As Decimal
        
        Private libraryNameField As String
        
        ''' <summary>
        ''' Kept as text. Compared as strings, "10.0" sorts before "9.0", so versions have to be
        ''' parsed before any numeric ordering.
        ''' </summary>
        Private productVersionField As String
        
        Private licenseObjectIdField As String
        
        ''' <summary>
        ''' Stored separately from CLS_LicenseInfo.SerialKey. Nothing here copies or compares the
        ''' two.
        ''' </summary>
        Private serialKeyField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property ClientId() As Integer
            Get
                Return Me.clientIdField
            End Get
            Set
                Me.clientIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Server of the Password set. Its database, user and password are held in
        ''' PasswordDatabase, PasswordUser and PasswordPassword.
        ''' </summary>
        Public Property PasswordServer() As String
            Get
                Return Me.passwordServerField
            End Get
            Set
                Me.passwordServerField = value
            End Set
        End Property
        
        Public Property WelraviaServer() As String
            Get
                Return Me.welraviaServerField
            End Get
            Set
                Me.welraviaServerField = value
            End Set
        End Property
        
        Public Property EbookServer() As String
            Get
                Return Me.ebookServerField
            End Get
            Set
                Me.ebookServerField = value
            End Set
        End Property
        
        Public Property PasswordDatabase() As String
            Get
                Return Me.passwordDatabaseField
            End Get
            Set
                Me.passwordDatabaseField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name is WelraviaDatabsase exactly as spelled. The service reads that name, so
        ''' renaming the property on this side alone makes the value get lost.
        ''' </summary>
        Public Property WelraviaDatabsase() As String
            Get
                Return Me.welraviaDatabsaseField
            End Get
            Set
                Me.welraviaDatabsaseField = value
            End Set
        End Property
        
        Public Property EbookDatabase() As String
            Get
                Return Me.ebookDatabaseField
            End Get
            Set
                Me.ebookDatabaseField = value
            End Set
        End Property
        
        Public Property PasswordUser() As String
            Get
                Return Me.passwordUserField
            End Get
            Set
                Me.passwordUserField = value
            End Set
        End Property
        
        Public Property WelraviaUser() As String
            Get
                Return Me.welraviaUserField
            End Get
            Set
                Me.welraviaUserField = value
            End Set
        End Property
        
        Public Property EbookUser() As String
            Get
                Return Me.ebookUserField
            End Get
            Set
                Me.ebookUserField = value
            End Set
        End Property
        
        Public Property PasswordPassword() As String
            Get
                Return Me.passwordPasswordField
            End Get
            Set
                Me.passwordPasswordField = value
            End Set
        End Property
        
        Public Property WelraviaPassword() As String
            Get
                Return Me.welraviaPasswordField
            End Get
            Set
                Me.welraviaPasswordField = value
            End Set
        End Property
        
        Public Property EbookPassword() As String
            Get
                Return Me.ebookPasswordField
            End Get
            Set
                Me.ebookPasswordField = value
            End Set
        End Property
        
        Public Property ConfigurationName() As String
            Get
                Return Me.configurationNameField
            End Get
            Set
                Me.configurationNameField = value
            End Set
        End Property
        
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        Public Property LicenseId() As Integer
            Get
                Return Me.licenseIdField
            End Get
            Set
                Me.licenseIdField = value
            End Set
        End Property
        
        Public Property Comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        Public Property ProjectCode() As String
            Get
                Return Me.projectCodeField
            End Get
            Set
                Me.projectCodeField = value
            End Set
        End Property
        
        Public Property LibraryCategory() As Integer
            Get
                Return Me.libraryCategoryField
            End Get
            Set
                Me.libraryCategoryField = value
            End Set
        End Property
        
        Public Property LibraryPrice() As Decimal
            Get
                Return Me.libraryPriceField
            End Get
            Set
                Me.libraryPriceField = value
            End Set
        End Property
        
        Public Property LibraryName() As String
            Get
                Return Me.libraryNameField
            End Get
            Set
                Me.libraryNameField = value
            End Set
        End Property
        
        Public Property ProductVersion() As String
            Get
                Return Me.productVersionField
            End Get
            Set
                Me.productVersionField = value
            End Set
        End Property
        
        Public Property LicenseObjectId() As String
            Get
                Return Me.licenseObjectIdField
            End Get
            Set
                Me.licenseObjectIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other string members, a Nothing value is left out of the serialized project
        ''' element, and an absent element reads back as Nothing.
        ''' </summary>
        Public Property SerialKey() As String
            Get
                Return Me.serialKeyField
            End Get
            Set
                Me.serialKeyField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Serialized by member name, not by number. XmlSerializer writes Normal or Reseller, and
    ''' reading any other text throws InvalidOperationException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eClientType
        ''' <summary>
        ''' Has value 0, so every unset ClientType field reads as Normal and is sent as Normal.
        ''' </summary>
        Normal
        Reseller
    End Enum
    
    ''' <summary>
    ''' Written as Active or Expired. Any other status text in a received message makes
    ''' deserialization throw.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eStatus
        ''' <summary>
        ''' Has value 0, so it is the default for CLS_LicenseInfo.Status.
        ''' </summary>
        Active
        Expired
    End Enum
    
    ''' <summary>
    ''' Two license types, written by name as Demo or Definitive.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eType
        ''' <summary>
        ''' Has value 0, so a CLS_LicenseInfo built without setting LicenseType is sent as Demo.
        ''' </summary>
        Demo
        Definitive
    End Enum
    
End Namespace
