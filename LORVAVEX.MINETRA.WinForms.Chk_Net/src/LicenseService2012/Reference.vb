Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

' The pieces of the LicenseService2012 web reference that Service.vb and LicenseService/Reference.2.vb
' use and that were missing: one completed-event delegate and one event-argument class per
' operation, and the data types GetSatelliteSerialKey, GetTrainingSatellites and
' GetMinetraConnectionInfo return, with the enums of CLS_ClientInfo and CLS_LicenseInfo. The
' HelloWorld, CreateProject and DeleteProject arguments are those of the LicenseService reference
' (same operations, same results); Service.vb imports them.
Namespace LicenseService2012
    ''' <summary>
    ''' This handler's argument class comes from the LicenseService namespace, not this one. A
    ''' method with this signature can therefore be bound to HelloWorld's completion in either
    ''' reference.
    ''' </summary>
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As LicenseService.HelloWorldCompletedEventArgs)
    ''' <summary>
    ''' From here on, each delegate takes the event-argument class of its own name declared below. A
    ''' handler should check e.Error and e.Cancelled before reading e.Result, because Result throws
    ''' when either is set.
    ''' </summary>
    Public Delegate Sub GetLicenseOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseOwnerCompletedEventArgs)
    ''' <summary>
    ''' Like HelloWorld, CreateProject takes the LicenseService argument class; DeleteProject below
    ''' is the third and last delegate that does so.
    ''' </summary>
    Public Delegate Sub CreateProjectCompletedEventHandler(ByVal sender As Object, ByVal e As LicenseService.CreateProjectCompletedEventArgs)
    Public Delegate Sub UpdateProjectVersionCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProjectVersionCompletedEventArgs)
    Public Delegate Sub GetProjectsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsCompletedEventArgs)
    Public Delegate Sub GetLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseCompletedEventArgs)
    Public Delegate Sub CanCreateNewProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CanCreateNewProjectCompletedEventArgs)
    Public Delegate Sub VerifyLicenseExpirationCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyLicenseExpirationCompletedEventArgs)
    Public Delegate Sub SaveSecurityInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SaveSecurityInfoCompletedEventArgs)
    Public Delegate Sub RecoverSecurityCodeCompletedEventHandler(ByVal sender As Object, ByVal e As RecoverSecurityCodeCompletedEventArgs)
    ''' <summary>
    ''' Its arguments yield a CLS_ServerInfo, which declares no members, so a handler can only tell
    ''' whether Result is Nothing.
    ''' </summary>
    Public Delegate Sub GetMinetraConnectionInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetMinetraConnectionInfoCompletedEventArgs)
    Public Delegate Sub GetDatabaseUseCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatabaseUseCompletedEventArgs)
    ''' <summary>
    ''' The third delegate whose argument class comes from the LicenseService namespace.
    ''' </summary>
    Public Delegate Sub DeleteProjectCompletedEventHandler(ByVal sender As Object, ByVal e As LicenseService.DeleteProjectCompletedEventArgs)
    Public Delegate Sub GetProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectCompletedEventArgs)
    Public Delegate Sub GetProjectByCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectByCodeCompletedEventArgs)
    Public Delegate Sub LoadBlacklistCompletedEventHandler(ByVal sender As Object, ByVal e As LoadBlacklistCompletedEventArgs)
    Public Delegate Sub LoadBlacklistIndividualCompletedEventHandler(ByVal sender As Object, ByVal e As LoadBlacklistIndividualCompletedEventArgs)
    ''' <summary>
    ''' ExistsRFC answers with an Integer rather than a Boolean, while ListasRFC below answers with
    ''' a String array.
    ''' </summary>
    Public Delegate Sub ExistsRFCCompletedEventHandler(ByVal sender As Object, ByVal e As ExistsRFCCompletedEventArgs)
    Public Delegate Sub ListasRFCCompletedEventHandler(ByVal sender As Object, ByVal e As ListasRFCCompletedEventArgs)
    Public Delegate Sub CreateDemoLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As CreateDemoLicenseCompletedEventArgs)
    ''' <summary>
    ''' GetSatelliteSerialKey yields one CLS_SatelliteSerialKeyInfo, while GetProjectSerialKey below
    ''' yields an array of that same type.
    ''' </summary>
    Public Delegate Sub GetSatelliteSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetSatelliteSerialKeyCompletedEventArgs)
    Public Delegate Sub RegisterSatelliteCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterSatelliteCompletedEventArgs)
    Public Delegate Sub UnregisterSatelliteCompletedEventHandler(ByVal sender As Object, ByVal e As UnregisterSatelliteCompletedEventArgs)
    Public Delegate Sub SatelliteSerialIsValidForRegisterCompletedEventHandler(ByVal sender As Object, ByVal e As SatelliteSerialIsValidForRegisterCompletedEventArgs)
    Public Delegate Sub RegisterSatelliteSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterSatelliteSerialKeyCompletedEventArgs)
    Public Delegate Sub GetProjectSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectSerialKeyCompletedEventArgs)
    ''' <summary>
    ''' GetTrainingSatellites yields an array of CLS_SatelliteInfo, a type separate from the
    ''' serial-key one even though they share several properties.
    ''' </summary>
    Public Delegate Sub GetTrainingSatellitesCompletedEventHandler(ByVal sender As Object, ByVal e As GetTrainingSatellitesCompletedEventArgs)
    Public Delegate Sub CreateTrainingProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CreateTrainingProjectCompletedEventArgs)
    ''' <summary>
    ''' GetObtenerVersion and GetVersionByLicenseAndProject both yield a DataTable, while
    ''' GetObtenerUrlDescarga yields a String.
    ''' </summary>
    Public Delegate Sub GetObtenerVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetObtenerVersionCompletedEventArgs)
    Public Delegate Sub GetVersionByLicenseAndProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionByLicenseAndProjectCompletedEventArgs)
    Public Delegate Sub GetObtenerUrlDescargaCompletedEventHandler(ByVal sender As Object, ByVal e As GetObtenerUrlDescargaCompletedEventArgs)
    ''' <summary>
    ''' Among the folio operations, GetFoliosLicense yields an Integer, SetFoliosLicense a String
    ''' and GetFoliosDescargados a DataTable.
    ''' </summary>
    Public Delegate Sub GetFoliosLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GetFoliosLicenseCompletedEventArgs)
    Public Delegate Sub SetFoliosLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As SetFoliosLicenseCompletedEventArgs)
    Public Delegate Sub GetFoliosDescargadosCompletedEventHandler(ByVal sender As Object, ByVal e As GetFoliosDescargadosCompletedEventArgs)
    Public Delegate Sub SaveInfoCambioCFDI33CompletedEventHandler(ByVal sender As Object, ByVal e As SaveInfoCambioCFDI33CompletedEventArgs)
    ''' <summary>
    ''' GetTellMeProjects yields an array of CLS_ProjectTellMeInfo, and RegisterTellMe yields a
    ''' Long.
    ''' </summary>
    Public Delegate Sub GetTellMeProjectsCompletedEventHandler(ByVal sender As Object, ByVal e As GetTellMeProjectsCompletedEventArgs)
    Public Delegate Sub RegisterTellMeCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterTellMeCompletedEventArgs)

    ''' <summary>
    ''' Outcome of one asynchronous call: Result is the operation's answer, the first entry of
    ''' results. Reading it after a failed or cancelled call throws, as RaiseExceptionIfNecessary
    ''' does.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>
    Public MustInherit Class ServiceCompletedEventArgs(Of T)
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The operation's answer sits in results(0); Result reads no other entry.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only this assembly builds these arguments; each subclass forwards its four
        ''' arguments here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' AsyncCompletedEventArgs keeps exception, cancelled and userState as Error, Cancelled
            ' and UserState, which RaiseExceptionIfNecessary then checks.
            MyBase.New(exception, cancelled, userState)
            ' Stored as passed. A Nothing or empty array shows up only when Result is read, as a
            ' NullReferenceException or an IndexOutOfRangeException.
            Me.results = results
        End Sub

        ''' <summary>
        ''' Nothing is cached: every read repeats the check and the conversion.
        ''' </summary>
        Public ReadOnly Property Result() As T
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled. Only after both checks pass is
                ' results touched.
                Me.RaiseExceptionIfNecessary()
                ' CType from Object unboxes or converts the entry, and a Nothing entry gives T's
                ' default. Through GetDatabaseUseCompletedEventArgs, results {42} give 42 and
                ' results {Nothing} give 0; for a reference type such as CLS_ProjectInfo, Nothing
                ' stays Nothing.
                Return CType(Me.results(0), T)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' GetLicenseOwner's answer is a CLS_ClientInfo; Result is Nothing when results(0) is Nothing.
    ''' </summary>
    Public Class GetLicenseOwnerCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_ClientInfo)
        ''' <summary>
        ''' Passes the four arguments to ServiceCompletedEventArgs unchanged, as every subclass
        ''' constructor in this file does.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' A Boolean result. A Nothing entry in results reads as False, so False alone cannot tell a
    ''' negative answer from a missing one.
    ''' </summary>
    Public Class UpdateProjectVersionCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Boolean)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' Result is the array itself: Nothing, not an empty array, when results(0) is Nothing.
    ''' </summary>
    Public Class GetProjectsCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_ProjectInfo())
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' Same Result type as CreateDemoLicense's arguments below.
    ''' </summary>
    Public Class GetLicenseCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_LicenseInfo)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' Another Boolean answer, with the same False-for-Nothing reading as UpdateProjectVersion's.
    ''' </summary>
    Public Class CanCreateNewProjectCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Boolean)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' VerifyLicenseExpiration answers with a String rather than a Boolean or a Date, and this
    ''' class passes the text through unparsed.
    ''' </summary>
    Public Class VerifyLicenseExpirationCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of String)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' SaveSecurityInfo and RecoverSecurityCode below both answer with a Boolean.
    ''' </summary>
    Public Class SaveSecurityInfoCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Boolean)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class RecoverSecurityCodeCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Boolean)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' Result is a CLS_ServerInfo with no members to read.
    ''' </summary>
    Public Class GetMinetraConnectionInfoCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_ServerInfo)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' An Integer result. Under Option Strict Off, a boxed Long or numeric String in results(0)
    ''' still converts, and a value outside Integer's range throws OverflowException when Result is
    ''' read.
    ''' </summary>
    Public Class GetDatabaseUseCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Integer)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class GetProjectCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_ProjectInfo)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class GetProjectByCodeCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_ProjectInfo)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' LoadBlacklist and LoadBlacklistIndividual below share the Integer result but are separate
    ''' classes, so their event handlers stay distinct types.
    ''' </summary>
    Public Class LoadBlacklistCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Integer)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class LoadBlacklistIndividualCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Integer)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' ExistsRFC's Integer result reads as 0 when results(0) is Nothing.
    ''' </summary>
    Public Class ExistsRFCCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Integer)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' A String array, Nothing when results(0) is Nothing.
    ''' </summary>
    Public Class ListasRFCCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of String())
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' Same Result type as GetLicense's arguments above.
    ''' </summary>
    Public Class CreateDemoLicenseCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_LicenseInfo)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' A single serial-key record; GetProjectSerialKey's arguments carry an array of them.
    ''' </summary>
    Public Class GetSatelliteSerialKeyCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_SatelliteSerialKeyInfo)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' A Long result, so a boxed Integer or Long in results(0) converts without narrowing.
    ''' </summary>
    Public Class RegisterSatelliteCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Long)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class UnregisterSatelliteCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Boolean)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' SatelliteSerialIsValidForRegister answers with a String, not a Boolean.
    ''' </summary>
    Public Class SatelliteSerialIsValidForRegisterCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of String)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class RegisterSatelliteSerialKeyCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Boolean)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' An array of the same CLS_SatelliteSerialKeyInfo that GetSatelliteSerialKey returns singly.
    ''' </summary>
    Public Class GetProjectSerialKeyCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_SatelliteSerialKeyInfo())
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' An array of CLS_SatelliteInfo, declared at the end of this namespace.
    ''' </summary>
    Public Class GetTrainingSatellitesCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_SatelliteInfo())
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' CreateTrainingProject's result is an Integer, 0 when results(0) is Nothing.
    ''' </summary>
    Public Class CreateTrainingProjectCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Integer)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' GetObtenerVersion, GetVersionByLicenseAndProject and GetFoliosDescargados all carry a
    ''' DataTable.
    ''' </summary>
    Public Class GetObtenerVersionCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of System.Data.DataTable)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class GetVersionByLicenseAndProjectCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of System.Data.DataTable)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' GetObtenerUrlDescarga's result is a String.
    ''' </summary>
    Public Class GetObtenerUrlDescargaCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of String)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class GetFoliosLicenseCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Integer)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' SetFoliosLicense answers with a String, while GetFoliosLicense above answers with an
    ''' Integer.
    ''' </summary>
    Public Class SetFoliosLicenseCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of String)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    Public Class GetFoliosDescargadosCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of System.Data.DataTable)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' SaveInfoCambioCFDI33 answers with an Integer.
    ''' </summary>
    Public Class SaveInfoCambioCFDI33CompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Integer)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' An array of CLS_ProjectTellMeInfo, Nothing when results(0) is Nothing.
    ''' </summary>
    Public Class GetTellMeProjectsCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of CLS_ProjectTellMeInfo())
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' A Long, like RegisterSatellite's result.
    ''' </summary>
    Public Class RegisterTellMeCompletedEventArgs
        Inherits ServiceCompletedEventArgs(Of Long)
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class
    ''' <summary>
    ''' XmlSerializer writes and reads an enum by member name, so renaming Normal or Reseller
    ''' changes the text exchanged. The XmlType namespace must match the service's for the values to
    ''' bind.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum eClientType
        ''' <summary>
        ''' The first member, value 0, so an unset eClientType reads as Normal.
        ''' </summary>
        Normal
        Reseller
    End Enum

    ''' <summary>
    ''' Active is 0 and Expired is 1, so an unset eStatus reads as Active.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum eStatus
        Active
        Expired
    End Enum

    ''' <summary>
    ''' Demo is 0 and the default; Definitive is 1.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum eType
        Demo
        Definitive
    End Enum

    ''' <summary>
    ''' XmlSerializer fills each public read-write property from the element of the same name, using
    ''' the implicit parameterless constructor. An element with no matching property is skipped, and
    ''' a missing element leaves its property at the default.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class CLS_SatelliteSerialKeyInfo
        Public Property ProgramCode As String
        Public Property SerialKey As String
        ''' <summary>
        ''' CreationDate and ExpirationDate read as Date.MinValue when their elements are absent.
        ''' </summary>
        Public Property CreationDate As Date
        Public Property IsActive As Boolean
        Public Property ExpirationDate As Date
        Public Property SaleCode As String
        ''' <summary>
        ''' A Double, so fractional quantities keep their decimals.
        ''' </summary>
        Public Property SaleQuantity As Double
    End Class

    ''' <summary>
    ''' Shares its first five properties with CLS_SatelliteSerialKeyInfo but does not inherit from
    ''' it, so neither type can stand in for the other.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class CLS_SatelliteInfo
        Public Property ProgramCode As String
        Public Property SerialKey As String
        Public Property CreationDate As Date
        Public Property IsActive As Boolean
        Public Property ExpirationDate As Date
        ''' <summary>
        ''' Version is kept as text; this class does not parse or compare it.
        ''' </summary>
        Public Property Version As String
        Public Property VerificationDate As Date
        ''' <summary>
        ''' LicenseEnabled is separate from IsActive; both read False when their elements are
        ''' absent.
        ''' </summary>
        Public Property LicenseEnabled As Boolean
    End Class

    ''' <summary>
    ''' GetMinetraConnectionInfo's answer. No file reads its members, so none are declared: any
    ''' element the service sends is left unread.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class CLS_ServerInfo
    End Class

End Namespace
