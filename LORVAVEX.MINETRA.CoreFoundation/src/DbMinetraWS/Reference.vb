' Defines the record types exchanged as XML with a web service: licenses, satellite products,
' projects with database settings, group memberships, SQL connection settings and users, plus
' three enums and the completion arguments of an asynchronous delete call. Each record class pairs
' one private field with one public read/write property and adds no logic, so XmlSerializer maps
' each property to an element in one shared XML namespace and rebuilds the object from it.
' CLS_SuperUserInfo nests an array of CLS_RelGroupUserInfo, and several records hold enum values
' that go on the wire as member names. No setter checks its input, so every assigned value reaches
' the XML unchanged. Option Strict Off allows implicit narrowing conversions and late binding
' anywhere in the file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DbMinetraWS
    
    ''' <summary>
    ''' License record. Until a value is set, each field holds its language default: 0 for numbers,
    ''' False for flags, Nothing for strings and Date.MinValue for the three Date fields. Status
    ''' starts as Active and LicenseType as Demo, because those are the members with value 0. A
    ''' record built on the client and serialized without filling these fields sends those defaults.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_LicenseInfo
        
        Private idField As Integer
        
        Private serialKeyField As String
        
        Private clientIdField As Integer
        
        ''' <summary>
        ''' CreationDate, ExpirationDate and VerificationDate are full Date values. The serializer
        ''' writes the date and the time together, and each value's Kind decides whether a time-zone
        ''' offset is written with it.
        ''' </summary>
        Private creationDateField As Date
        
        ''' <summary>
        ''' Nothing in this class compares ExpirationDate with VerificationDate or derives Status
        ''' from either one. The three values are independent here.
        ''' </summary>
        Private expirationDateField As Date
        
        Private maximumProjectsField As Integer
        
        ''' <summary>
        ''' MaximumProjects and MaximumUsers are plain Integers with no range check, so 0 or a
        ''' negative number is stored and serialized as given.
        ''' </summary>
        Private maximumUsersField As Integer
        
        ''' <summary>
        ''' XmlSerializer writes this eStatus by member name. A value outside Active and Expired has
        ''' no name, and such a value can come from a cast from Integer. Serializing it fails.
        ''' </summary>
        Private statusField As eStatus
        
        Private verificationDateField As Date
        
        ''' <summary>
        ''' Defaults to eType.Demo, the first member. It keeps that value until a setter or
        ''' deserialization assigns another one.
        ''' </summary>
        Private licenseTypeField As eType
        
        ''' <summary>
        ''' A string member left as Nothing is left out of the XML, and the receiving side reads it
        ''' back as Nothing. An empty string is written as an empty element and comes back empty.
        ''' </summary>
        Private licenseKeyField As String
        
        Private initialField As Boolean
        
        Private securityCodeField As String
        
        Private emailField As String
        
        Private secretQuestionField As String
        
        Private secretAnswerField As String
        
        Private isLibraryField As Boolean
        
        Private libraryNameField As String
        
        Private commentField As String
        
        Private isMasterField As Boolean
        
        ''' <summary>
        ''' CLS_ProjectInfo also has an Integer member named Consecutivo. Neither class links the
        ''' two values.
        ''' </summary>
        Private consecutivoField As Integer
        
        ''' <summary>
        ''' Each property in these record classes passes straight through to its backing field: the
        ''' getter returns the field and the setter stores value. A read right after a write returns
        ''' the same value, and there are no side effects.
        ''' </summary>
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
        
        Public Property Initial() As Boolean
            Get
                Return Me.initialField
            End Get
            Set
                Me.initialField = value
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
        
        Public Property Consecutivo() As Integer
            Get
                Return Me.consecutivoField
            End Get
            Set
                Me.consecutivoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Satellite product record. It serializes the same way as the license record: both Date fields
    ''' start at Date.MinValue, and string fields are left out of the XML while they are Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProductoSatelliteInfo
        
        Private idField As Integer
        
        Private nameField As String
        
        Private versionField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' The property over this field is named URL, so its XML element is URL too. Field names
        ''' play no part in XmlSerializer's element names.
        ''' </summary>
        Private uRLField As String
        
        Private exeFileField As String
        
        Private iconField As String
        
        Private expirationDateField As Date
        
        ''' <summary>
        ''' License here is a String, not a CLS_LicenseInfo. This code makes no link between the two
        ''' types.
        ''' </summary>
        Private licenseField As String
        
        Private installationDateField As Date
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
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
        
        ''' <summary>
        ''' Version is free text and is never parsed. Comparing two versions through this property
        ''' compares strings, so "10.0" sorts before "9.0".
        ''' </summary>
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property URL() As String
            Get
                Return Me.uRLField
            End Get
            Set
                Me.uRLField = value
            End Set
        End Property
        
        Public Property ExeFile() As String
            Get
                Return Me.exeFileField
            End Get
            Set
                Me.exeFileField = value
            End Set
        End Property
        
        Public Property Icon() As String
            Get
                Return Me.iconField
            End Get
            Set
                Me.iconField = value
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
        
        Public Property License() As String
            Get
                Return Me.licenseField
            End Get
            Set
                Me.licenseField = value
            End Set
        End Property
        
        Public Property InstallationDate() As Date
            Get
                Return Me.installationDateField
            End Get
            Set
                Me.installationDateField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one project with three flat sets of server, user, password and database values,
    ''' prefixed Ebook, Welravia and Password. Each set has the same four members as
    ''' CLS_SQLConnectionInfo but is not that type. Moving values between them is done member by
    ''' member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProjectInfo
        
        ''' <summary>
        ''' Id and CreationDate default to 0 and Date.MinValue. A project serialized before they are
        ''' set carries those values.
        ''' </summary>
        Private idField As Integer
        
        Private creationDateField As Date
        
        Private projectNameField As String
        
        Private projectKeyField As String
        
        Private ebookServerField As String
        
        Private ebookUserField As String
        
        Private ebookPasswordField As String
        
        Private ebookDataBaseField As String
        
        Private welraviaServerField As String
        
        Private welraviaUserField As String
        
        Private welraviaPasswordField As String
        
        Private welraviaDataBaseField As String
        
        Private passwordServerField As String
        
        Private passwordUserField As String
        
        Private passwordPasswordField As String
        
        Private passwordDataBaseField As String
        
        ''' <summary>
        ''' LicenseObjectId and LicenseSerial are both plain strings. This class holds no
        ''' CLS_LicenseInfo reference, so any match against a license record has to be made outside
        ''' this type.
        ''' </summary>
        Private licenseObjectIdField As String
        
        Private licenseSerialField As String
        
        ''' <summary>
        ''' The underscore appears in the XML element name Exe_Version, because XmlSerializer uses
        ''' the public property name as written.
        ''' </summary>
        Private exe_VersionField As String
        
        Private consecutivoField As Integer
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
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
        
        Public Property ProjectName() As String
            Get
                Return Me.projectNameField
            End Get
            Set
                Me.projectNameField = value
            End Set
        End Property
        
        Public Property ProjectKey() As String
            Get
                Return Me.projectKeyField
            End Get
            Set
                Me.projectKeyField = value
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
        
        Public Property EbookUser() As String
            Get
                Return Me.ebookUserField
            End Get
            Set
                Me.ebookUserField = value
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
        
        Public Property EbookDataBase() As String
            Get
                Return Me.ebookDataBaseField
            End Get
            Set
                Me.ebookDataBaseField = value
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
        
        Public Property WelraviaUser() As String
            Get
                Return Me.welraviaUserField
            End Get
            Set
                Me.welraviaUserField = value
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
        
        Public Property WelraviaDataBase() As String
            Get
                Return Me.welraviaDataBaseField
            End Get
            Set
                Me.welraviaDataBaseField = value
            End Set
        End Property
        
        Public Property PasswordServer() As String
            Get
                Return Me.passwordServerField
            End Get
            Set
                Me.passwordServerField = value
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
        
        Public Property PasswordPassword() As String
            Get
                Return Me.passwordPasswordField
            End Get
            Set
                Me.passwordPasswordField = value
            End Set
        End Property
        
        Public Property PasswordDataBase() As String
            Get
                Return Me.passwordDataBaseField
            End Get
            Set
                Me.passwordDataBaseField = value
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
        
        Public Property LicenseSerial() As String
            Get
                Return Me.licenseSerialField
            End Get
            Set
                Me.licenseSerialField = value
            End Set
        End Property
        
        Public Property Exe_Version() As String
            Get
                Return Me.exe_VersionField
            End Get
            Set
                Me.exe_VersionField = value
            End Set
        End Property
        
        Public Property Consecutivo() As Integer
            Get
                Return Me.consecutivoField
            End Get
            Set
                Me.consecutivoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One group membership: a user id paired with a group id, its state, and the creating user and
    ''' date. CLS_SuperUserInfo holds these records in its MemberOf array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_RelGroupUserInfo
        
        ''' <summary>
        ''' Id is a Long here, while GroupId, UserId and CreateUser are Integers. Copying Id into an
        ''' Integer narrows it. With Option Strict Off that compiles silently and throws
        ''' OverflowException at run time for any value above 2,147,483,647.
        ''' </summary>
        Private idField As Long
        
        Private groupIdField As Integer
        
        Private userIdField As Integer
        
        ''' <summary>
        ''' Starts as Estados.Active, value 0, so a new membership reads as active until Estado is
        ''' set.
        ''' </summary>
        Private estadoField As Estados
        
        Private createDateField As Date
        
        ''' <summary>
        ''' CreateUser has the same Integer type as UserId, and nothing here checks that it names an
        ''' existing user.
        ''' </summary>
        Private createUserField As Integer
        
        Public Property Id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property GroupId() As Integer
            Get
                Return Me.groupIdField
            End Get
            Set
                Me.groupIdField = value
            End Set
        End Property
        
        Public Property UserId() As Integer
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        Public Property Estado() As Estados
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
            End Set
        End Property
        
        Public Property CreateDate() As Date
            Get
                Return Me.createDateField
            End Get
            Set
                Me.createDateField = value
            End Set
        End Property
        
        Public Property CreateUser() As Integer
            Get
                Return Me.createUserField
            End Get
            Set
                Me.createUserField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Four strings for one SQL connection. No connection string is built from them here. A member
    ''' left as Nothing is left out of the XML, and it stays Nothing after a round trip.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_SQLConnectionInfo
        
        Private serverField As String
        
        Private userNameField As String
        
        Private passwordField As String
        
        Private databaseField As String
        
        Public Property Server() As String
            Get
                Return Me.serverField
            End Get
            Set
                Me.serverField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The login member is named UserName here but User in the prefixed groups of
        ''' CLS_ProjectInfo. Copying between the two types has to pair these names by hand.
        ''' </summary>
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
        
        Public Property Database() As String
            Get
                Return Me.databaseField
            End Get
            Set
                Me.databaseField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' User record with working-time limits, contact data and group memberships. The same defaults
    ''' apply as in the other records: 0, False, Nothing and Date.MinValue until a value is set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_SuperUserInfo
        
        Private idField As Integer
        
        Private initialsField As String
        
        Private nameField As String
        
        Private loginField As String
        
        Private passwordField As String
        
        Private positionIdField As Integer
        
        Private levelField As Integer
        
        ''' <summary>
        ''' InitialDay and FinalDay are Short, with a range of -32,768 to 32,767. Assigning a larger
        ''' Integer through the property converts implicitly under Option Strict Off and overflows
        ''' at run time.
        ''' </summary>
        Private initialDayField As Short
        
        Private finalDayField As Short
        
        ''' <summary>
        ''' InitialHour and FinalHour are full Date values, so a time of day stored in them still
        ''' has a date part. A time-only literal such as #8:00 AM# carries Date.MinValue's day, and
        ''' the serializer writes that date too.
        ''' </summary>
        Private initialHourField As Date
        
        Private finalHourField As Date
        
        ''' <summary>
        ''' Days is free text, and nothing in this code reads or checks its layout.
        ''' </summary>
        Private daysField As String
        
        Private emailField As String
        
        Private codeField As String
        
        ''' <summary>
        ''' ChiefId defaults to 0, and nothing here tells a chief id of 0 apart from one that was
        ''' never set.
        ''' </summary>
        Private chiefIdField As Integer
        
        Private useMailField As Boolean
        
        ''' <summary>
        ''' MemberOf is an array and starts as Nothing, in which case it is left out of the XML. An
        ''' empty array is written as an empty element. By default each item's element is named
        ''' after its type, CLS_RelGroupUserInfo, and deserialization builds a new array.
        ''' </summary>
        Private memberOfField() As CLS_RelGroupUserInfo
        
        Private telefonoField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Initials() As String
            Get
                Return Me.initialsField
            End Get
            Set
                Me.initialsField = value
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
        
        Public Property Login() As String
            Get
                Return Me.loginField
            End Get
            Set
                Me.loginField = value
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
        
        Public Property PositionId() As Integer
            Get
                Return Me.positionIdField
            End Get
            Set
                Me.positionIdField = value
            End Set
        End Property
        
        Public Property Level() As Integer
            Get
                Return Me.levelField
            End Get
            Set
                Me.levelField = value
            End Set
        End Property
        
        Public Property InitialDay() As Short
            Get
                Return Me.initialDayField
            End Get
            Set
                Me.initialDayField = value
            End Set
        End Property
        
        Public Property FinalDay() As Short
            Get
                Return Me.finalDayField
            End Get
            Set
                Me.finalDayField = value
            End Set
        End Property
        
        Public Property InitialHour() As Date
            Get
                Return Me.initialHourField
            End Get
            Set
                Me.initialHourField = value
            End Set
        End Property
        
        Public Property FinalHour() As Date
            Get
                Return Me.finalHourField
            End Get
            Set
                Me.finalHourField = value
            End Set
        End Property
        
        Public Property Days() As String
            Get
                Return Me.daysField
            End Get
            Set
                Me.daysField = value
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
        
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        Public Property ChiefId() As Integer
            Get
                Return Me.chiefIdField
            End Get
            Set
                Me.chiefIdField = value
            End Set
        End Property
        
        Public Property UseMail() As Boolean
            Get
                Return Me.useMailField
            End Get
            Set
                Me.useMailField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the array itself, not a copy. Changing one of its elements changes
        ''' this record, and only the setter replaces the whole array.
        ''' </summary>
        Public Property MemberOf() As CLS_RelGroupUserInfo()
            Get
                Return Me.memberOfField
            End Get
            Set
                Me.memberOfField = value
            End Set
        End Property
        
        Public Property Telefono() As String
            Get
                Return Me.telefonoField
            End Get
            Set
                Me.telefonoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of the asynchronous delete call to its completion handler. The base
    ''' AsyncCompletedEventArgs keeps the error, the cancel flag and the caller's user state. This
    ''' class adds only the raw results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DeleteProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Hidden from debugger views, so the value is seen through Result, which checks for an
        ''' error or cancellation first.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these arguments. The results array is
        ''' stored as passed, with no copy and no length check.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result first calls RaiseExceptionIfNecessary. That call throws a
        ''' TargetInvocationException wrapping Error when the call failed, or an
        ''' InvalidOperationException when it was cancelled. Only after both checks pass is the
        ''' first element converted. For example, results {3} yields 3, while a Nothing or empty
        ''' array throws at the index.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Integer performs a VB conversion rather than a bare unbox.
                ' A Short element of 3, or the string "3", therefore also yields 3, and a value
                ' outside the Integer range throws OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' XmlSerializer writes these members by name, Active or Expired, not as numbers. Renaming a
    ''' member changes the XML and stops data written under the old name from being read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eStatus
        Active
        Expired
    End Enum
    
    ''' <summary>
    ''' Demo has value 0 and Definitive has 1. The numbers matter only in memory, since the XML
    ''' carries the names, and Demo is what an unset field holds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eType
        Demo
        Definitive
    End Enum
    
    ''' <summary>
    ''' Shares the member name Active with eStatus but is a separate type. Converting between the
    ''' two goes through the underlying Integer, where both Active members are 0 and Inactive and
    ''' Expired are both 1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum Estados
        Active
        Inactive
    End Enum
    
End Namespace
