Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports HelloWorldCompletedEventArgs = LORVAVEX.MINETRA.WinForms.Chk_Net.LicenseService.HelloWorldCompletedEventArgs
Imports CreateProjectCompletedEventArgs = LORVAVEX.MINETRA.WinForms.Chk_Net.LicenseService.CreateProjectCompletedEventArgs
Imports DeleteProjectCompletedEventArgs = LORVAVEX.MINETRA.WinForms.Chk_Net.LicenseService.DeleteProjectCompletedEventArgs

Namespace LicenseService2012
    
    ''' <summary>
    ''' This is the SOAP client for the licensing service at the configured URL. Each operation
    ''' comes in three forms: a blocking method, Async overloads that return at once, and a
    ''' completed event raised when the Async call finishes. The binding name ServiceSoap and the
    ''' namespace must match the service description. DebuggerStepThrough makes the debugger step
    ''' over these members rather than into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' This is the backing field for the authentication SOAP header. Every operation marked
        ''' SoapHeaderAttribute("AuthSoapHdValue") finds the header through the public member with
        ''' exactly that name. Renaming the property without changing every attribute string stops
        ''' the header from being attached. Assign it before calling any operation that carries the
        ''' header.
        ''' </summary>
        Private AuthSoapHdValueField As AuthSoapHd
        
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLicenseOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProjectVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanCreateNewProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerifyLicenseExpirationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveSecurityInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecoverSecurityCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMinetraConnectionInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatabaseUseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectByCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadBlacklistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadBlacklistIndividualOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExistsRFCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListasRFCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateDemoLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSatelliteSerialKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegisterSatelliteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnregisterSatelliteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SatelliteSerialIsValidForRegisterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegisterSatelliteSerialKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectSerialKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTrainingSatellitesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateTrainingProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetObtenerVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVersionByLicenseAndProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetObtenerUrlDescargaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFoliosLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetFoliosLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFoliosDescargadosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveInfoCambioCFDI33OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTellMeProjectsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegisterTellMeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is True once a caller has chosen credentials, or from the start when the configured
        ''' URL is not a local server. Only while it is False can a Url change turn default
        ''' credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The constructor takes no arguments and leaves the client ready to call. The endpoint and
        ''' credential choice are settled before it returns, and AuthSoapHdValue is still Nothing
        ''' until a caller assigns it.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs first, so MyBase.Url is still unset when the Url
            ' assignment below reaches the overloaded setter.
            MyBase.New
            ' The endpoint comes from the application settings, so the config file can point the
            ' client elsewhere without a rebuild. Assigning through Me.Url rather than MyBase.Url
            ' runs the credential logic in the overloaded setter.
            Me.Url = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.MySettings.Default.CHK_NETWinForms_v5_1_0_9_LicenseService2012_Service
            ' When this runs, Url has just been set through the overloaded setter. That setter saw
            ' an empty base Url and changed nothing. A local server gets default credentials
            ' turned on and stays eligible for the reset in the Url setter. Any other URL is
            ' marked explicit at once, so later Url changes never touch credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the overloaded UseDefaultCredentials setter, which
                ' also sets useDefaultCredentialsSetExplicitly to True as a side effect. The next
                ' line must come after it to undo that flag. With the two lines swapped, the flag
                ' would end up True and the Url setter's reset would never apply.
                Me.UseDefaultCredentials = true
                ' Resetting the flag marks the credentials as chosen automatically rather than by
                ' a caller. A later move to a non-local Url can then switch them off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, UseDefaultCredentials is not assigned here and keeps
                ' the base class's initial value. Only the flag changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This must stay public and keep this exact name, because each SoapHeader attribute in
        ''' this class refers to it by name.
        ''' </summary>
        Public Property AuthSoapHdValue() As AuthSoapHd
            Get
                ' The getter returns the same header object that was assigned. Changing that
                ' object's members after assigning it affects every later call, because the header
                ' is read when each request is built.
                Return Me.AuthSoapHdValueField
            End Get
            Set
                ' Assigning Nothing is accepted here without a check. Every operation in this
                ' class names this property in its header attribute, so one assignment covers them
                ' all.
                Me.AuthSoapHdValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Overloads hides the base Url by signature within this class. Code that reaches the
        ''' client through a variable typed as the base class uses the base property directly and
        ''' skips the credential check.
        ''' </summary>
        Public Overloads Property Url() As String
            Get
                ' Reading goes straight to the base value, so the getter shows exactly what the
                ' setter stored.
                Return MyBase.Url
            End Get
            Set
                ' The check has to run on the old value in MyBase.Url before the assignment below.
                ' If the assignment came first, the new URL would be compared with itself and the
                ' switch would never fire. Default credentials are turned off only when all three
                ' hold: the old URL was local, the new one is not, and no caller has set
                ' UseDefaultCredentials. Credentials that were turned on automatically for a local
                ' server therefore do not stay on after moving to a remote one.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' MyBase is used rather than Me so that useDefaultCredentialsSetExplicitly
                    ' stays False. Going through Me would mark the choice as explicit and stop any
                    ' later automatic reset. Example: the old Url has host localhost and port
                    ' 8080, the flag is False, and the new Url has any other host. All three tests
                    ' pass, so default credentials turn off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored whether or not credentials changed. A move from one
                ' local URL to another, or from a remote one to anything, leaves
                ' UseDefaultCredentials as it was.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with Url, this hides the base property only for calls made through this class's type.
        ''' </summary>
        Public Overloads Property UseDefaultCredentials() As Boolean
            Get
                ' The getter reports the base value as is. It cannot show whether that value was
                ' set automatically or by a caller.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The value is stored before the flag is raised. The constructor depends on this
                ' order when it lowers the flag straight after assigning.
                MyBase.UseDefaultCredentials = value
                ' Any assignment marks the choice as explicit, even one that repeats the current
                ' value. After that, changing Url never changes UseDefaultCredentials again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' There is one completed event per operation. Handlers should check Error and Cancelled
        ''' before using the result, because a failed or cancelled call also raises the event.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        ''' <summary>
        ''' Whether a handler is attached is checked when the call completes, not when it starts. A
        ''' handler added while a call is pending still receives that call's outcome. One removed
        ''' before completion means the outcome is dropped.
        ''' </summary>
        Public Event GetLicenseOwnerCompleted As GetLicenseOwnerCompletedEventHandler
        
        ''' <summary>
        ''' This event fires for every CreateProject call made through this instance. With several
        ''' calls pending at once, handlers tell them apart by the UserState they passed in.
        ''' </summary>
        Public Event CreateProjectCompleted As CreateProjectCompletedEventHandler
        
        Public Event UpdateProjectVersionCompleted As UpdateProjectVersionCompletedEventHandler
        
        Public Event GetProjectsCompleted As GetProjectsCompletedEventHandler
        
        Public Event GetLicenseCompleted As GetLicenseCompletedEventHandler
        
        Public Event CanCreateNewProjectCompleted As CanCreateNewProjectCompletedEventHandler
        
        Public Event VerifyLicenseExpirationCompleted As VerifyLicenseExpirationCompletedEventHandler
        
        Public Event SaveSecurityInfoCompleted As SaveSecurityInfoCompletedEventHandler
        
        Public Event RecoverSecurityCodeCompleted As RecoverSecurityCodeCompletedEventHandler
        
        Public Event GetMinetraConnectionInfoCompleted As GetMinetraConnectionInfoCompletedEventHandler
        
        Public Event GetDatabaseUseCompleted As GetDatabaseUseCompletedEventHandler
        
        ''' <summary>
        ''' Like the other completed events, this can be raised for a call that failed at the
        ''' transport or SOAP level, not only for one that succeeded.
        ''' </summary>
        Public Event DeleteProjectCompleted As DeleteProjectCompletedEventHandler
        
        Public Event GetProjectCompleted As GetProjectCompletedEventHandler
        
        Public Event GetProjectByCodeCompleted As GetProjectByCodeCompletedEventHandler
        
        Public Event LoadBlacklistCompleted As LoadBlacklistCompletedEventHandler
        
        Public Event LoadBlacklistIndividualCompleted As LoadBlacklistIndividualCompletedEventHandler
        
        Public Event ExistsRFCCompleted As ExistsRFCCompletedEventHandler
        
        Public Event ListasRFCCompleted As ListasRFCCompletedEventHandler
        
        Public Event CreateDemoLicenseCompleted As CreateDemoLicenseCompletedEventHandler
        
        Public Event GetSatelliteSerialKeyCompleted As GetSatelliteSerialKeyCompletedEventHandler
        
        Public Event RegisterSatelliteCompleted As RegisterSatelliteCompletedEventHandler
        
        Public Event UnregisterSatelliteCompleted As UnregisterSatelliteCompletedEventHandler
        
        Public Event SatelliteSerialIsValidForRegisterCompleted As SatelliteSerialIsValidForRegisterCompletedEventHandler
        
        Public Event RegisterSatelliteSerialKeyCompleted As RegisterSatelliteSerialKeyCompletedEventHandler
        
        Public Event GetProjectSerialKeyCompleted As GetProjectSerialKeyCompletedEventHandler
        
        Public Event GetTrainingSatellitesCompleted As GetTrainingSatellitesCompletedEventHandler
        
        Public Event CreateTrainingProjectCompleted As CreateTrainingProjectCompletedEventHandler
        
        Public Event GetObtenerVersionCompleted As GetObtenerVersionCompletedEventHandler
        
        Public Event GetVersionByLicenseAndProjectCompleted As GetVersionByLicenseAndProjectCompletedEventHandler
        
        Public Event GetObtenerUrlDescargaCompleted As GetObtenerUrlDescargaCompletedEventHandler
        
        Public Event GetFoliosLicenseCompleted As GetFoliosLicenseCompletedEventHandler
        
        Public Event SetFoliosLicenseCompleted As SetFoliosLicenseCompletedEventHandler
        
        Public Event GetFoliosDescargadosCompleted As GetFoliosDescargadosCompletedEventHandler
        
        Public Event SaveInfoCambioCFDI33Completed As SaveInfoCambioCFDI33CompletedEventHandler
        
        Public Event GetTellMeProjectsCompleted As GetTellMeProjectsCompletedEventHandler
        
        ''' <summary>
        ''' This is the last of the per-operation events. Each event pairs with one callback field,
        ''' one blocking method, two Async overloads and one private completion handler, and all
        ''' five must be added or removed together.
        ''' </summary>
        Public Event RegisterTellMeCompleted As RegisterTellMeCompletedEventHandler
        
        ''' <summary>
        ''' HelloWorld takes no parameters, but it still sends the authentication header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' Invoke takes this method's own .NET name as its first argument and uses it to find
            ' the SOAP attributes above. Renaming the method without changing the string breaks
            ' the call. New Object(-1) {} is a zero-length array, matching an operation with no
            ' parameters. The operation's return value is the first element of results.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' CType here throws InvalidCastException if results(0) holds something that is not a
            ' String. If it is Nothing, the method returns Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This is the same as the overload below with Nothing as userState.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync()
            ' Passing Nothing means the call cannot be singled out later through CancelAsync by a
            ' state object. The completed event reports Nothing as its UserState.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back in the completed event. It is also the key that CancelAsync
        ''' uses to find this call. The overload without it passes Nothing.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The callback is built only on the first asynchronous HelloWorld call. Every later
            ' call reuses the cached delegate instead of making a new one.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                ' AddressOf binds the private handler on this instance, so the completion always
                ' comes back to this client object and its own event.
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' InvokeAsync captures the synchronization context that is current when the call
            ' starts. When the call is started on the Windows Forms UI thread, the completion
            ' callback, and so the event, runs on that thread.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The framework calls this through the SendOrPostCallback with an Object argument. The
        ''' cast below relies on that argument always being the framework's
        ''' InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the hidden delegate field behind the HelloWorldCompleted
            ' event. It is Nothing when no handler is attached. In that case the outcome is
            ' dropped and no event arguments are built.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' A DirectCast-style conversion is enough here: if arg were some other type, CType
                ' would throw InvalidCastException before any event is raised.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results, error, cancellation flag and user state are passed on exactly as
                ' the framework reported them. A call that failed or was cancelled still raises
                ' this event, with Error or Cancelled set.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' In the wrapped, literal style, each parameter name becomes an XML element name inside
        ''' the request wrapper. Renaming LicenseId would change the message the service receives.
        ''' The SOAPAction and both namespaces must match the service description exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLicenseOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLicenseOwner(ByVal LicenseId As Integer) As CLS_ClientInfo
            ' Invoke pairs the array elements with the method's parameters by position, so the
            ' array order must match the parameter order.
            Dim results() As Object = Me.Invoke("GetLicenseOwner", New Object() {LicenseId})
            ' The blocking call returns only when the response has been read or an exception is
            ' thrown. A SOAP fault comes back as SoapException and a transport failure as
            ' WebException. If results(0) is Nothing, the cast yields Nothing, not an error.
            Return CType(results(0),CLS_ClientInfo)
        End Function
        
        ''' <summary>
        ''' This overload forwards with Nothing as userState. Because it adds no logic of its own,
        ''' its parameter list must stay in step with the two-argument overload.
        ''' </summary>
        Public Overloads Sub GetLicenseOwnerAsync(ByVal LicenseId As Integer)
            ' The LicenseId value is passed on unchanged. The request content is the same as from
            ' the two-argument form.
            Me.GetLicenseOwnerAsync(LicenseId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Integer is boxed into the argument array when the call starts, so the caller may
        ''' change its own variable afterwards without affecting the request.
        ''' </summary>
        Public Overloads Sub GetLicenseOwnerAsync(ByVal LicenseId As Integer, ByVal userState As Object)
            ' The check and the assignment are not locked. If two threads start the first call at
            ' the same moment, both may build a delegate, and either one may end up cached.
            If (Me.GetLicenseOwnerOperationCompleted Is Nothing) Then
                ' The delegate created here targets OnGetLicenseOwnerOperationCompleted and stays
                ' in the field for the life of the client.
                Me.GetLicenseOwnerOperationCompleted = AddressOf Me.OnGetLicenseOwnerOperationCompleted
            End If
            ' InvokeAsync returns before the request is sent and answered. The result reaches
            ' callers only through GetLicenseOwnerCompleted, never as a return value.
            Me.InvokeAsync("GetLicenseOwner", New Object() {LicenseId}, Me.GetLicenseOwnerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs on the context captured when the call started. When the call is started from
        ''' the Windows Forms UI thread, handlers can touch controls directly.
        ''' </summary>
        Private Sub OnGetLicenseOwnerOperationCompleted(ByVal arg As Object)
            ' Without an attached handler, the outcome of this call, including any error, is
            ' silently discarded.
            If (Not (Me.GetLicenseOwnerCompletedEvent) Is Nothing) Then
                ' The conversion relies on the framework's callback argument and is the same as in
                ' the other completion handlers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array is handed over whole. Pulling the typed CLS_ClientInfo value
                ' out of it is left to GetLicenseOwnerCompletedEventArgs.
                RaiseEvent GetLicenseOwnerCompleted(Me, New GetLicenseOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CreateProject sends one CLS_ProjectInfo object, which the XML serializer writes from its
        ''' public fields and read/write properties. Members it cannot serialize never reach the
        ''' service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateProject(ByVal ProjectInfo As CLS_ProjectInfo) As Integer
            ' The ProjectInfo reference is placed in the array as is. If it is Nothing, the
            ' request carries no project data and the outcome depends on the service.
            Dim results() As Object = Me.Invoke("CreateProject", New Object() {ProjectInfo})
            ' With Option Strict Off, CType of a Nothing result to Integer yields 0 instead of
            ' throwing. A missing value and a real zero look the same to the caller.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Nothing as userState means this call cannot be matched to a particular request in the
        ''' completed event.
        ''' </summary>
        Public Overloads Sub CreateProjectAsync(ByVal ProjectInfo As CLS_ProjectInfo)
            ' The single-argument form adds no behaviour; it only supplies the missing userState.
            Me.CreateProjectAsync(ProjectInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState object is kept with the pending call until it completes. Two calls that
        ''' are pending at the same time should not share one non-Nothing state object, because it
        ''' is the lookup key for cancellation.
        ''' </summary>
        Public Overloads Sub CreateProjectAsync(ByVal ProjectInfo As CLS_ProjectInfo, ByVal userState As Object)
            ' The callback field is shared by all CreateProject calls on this instance, so it is
            ' created at most once in the usual single-threaded case.
            If (Me.CreateProjectOperationCompleted Is Nothing) Then
                ' The cached delegate is never cleared, so the private handler remains reachable
                ' for as long as this client lives.
                Me.CreateProjectOperationCompleted = AddressOf Me.OnCreateProjectOperationCompleted
            End If
            ' The argument array matches the blocking method's array exactly. Both paths must send
            ' the same parameters in the same order.
            Me.InvokeAsync("CreateProject", New Object() {ProjectInfo}, Me.CreateProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This completion handler follows the same steps as every other one in this class: check
        ''' for listeners, convert the argument, raise the typed event.
        ''' </summary>
        Private Sub OnCreateProjectOperationCompleted(ByVal arg As Object)
            ' The test reads the hidden event field once. Adding or removing handlers on another
            ' thread during this check is not synchronised here.
            If (Not (Me.CreateProjectCompletedEvent) Is Nothing) Then
                ' Cancelled and Error on this object come from the framework and are passed on
                ' without being looked at.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' CreateProjectCompletedEventArgs receives all four values in the order results,
                ' error, cancelled, user state. Reordering them would compile only if the types
                ' happened to match.
                RaiseEvent CreateProjectCompleted(Me, New CreateProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This attribute list puts the header last, unlike its neighbours. The order of attributes
        ''' has no effect on the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProjectVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function UpdateProjectVersion(ByVal ProjectId As Integer, ByVal ProductVersion As String) As Boolean
            ' ProjectId is boxed as Integer and ProductVersion as String. The positions must match
            ' the declared parameter order, because each one becomes the element with the same
            ' name.
            Dim results() As Object = Me.Invoke("UpdateProjectVersion", New Object() {ProjectId, ProductVersion})
            ' A Nothing result converts to False under CType, so an empty reply reads as a
            ' refusal.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The pair of Async overloads mirrors the blocking signature, with userState appended only
        ''' in the longer form.
        ''' </summary>
        Public Overloads Sub UpdateProjectVersionAsync(ByVal ProjectId As Integer, ByVal ProductVersion As String)
            ' Both values are forwarded unchanged along with a Nothing state.
            Me.UpdateProjectVersionAsync(ProjectId, ProductVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is stored per operation, not per call, so concurrent UpdateProjectVersion
        ''' calls all complete through the same handler.
        ''' </summary>
        Public Overloads Sub UpdateProjectVersionAsync(ByVal ProjectId As Integer, ByVal ProductVersion As String, ByVal userState As Object)
            ' The same lazy creation as in the other Async overloads. The field is Nothing only
            ' until the first call.
            If (Me.UpdateProjectVersionOperationCompleted Is Nothing) Then
                ' The delegate is bound to this instance's handler.
                Me.UpdateProjectVersionOperationCompleted = AddressOf Me.OnUpdateProjectVersionOperationCompleted
            End If
            ' The array here must stay identical in order to the one in UpdateProjectVersion, or
            ' the two paths would send different messages for the same arguments.
            Me.InvokeAsync("UpdateProjectVersion", New Object() {ProjectId, ProductVersion}, Me.UpdateProjectVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This is reached only through the cached callback, after the framework has finished the
        ''' request.
        ''' </summary>
        Private Sub OnUpdateProjectVersionOperationCompleted(ByVal arg As Object)
            ' No listener means nothing is raised and the result is lost.
            If (Not (Me.UpdateProjectVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event arguments get the raw framework values. Reading a Boolean result
                ' is left to that type.
                RaiseEvent UpdateProjectVersionCompleted(Me, New UpdateProjectVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetProjects takes one serial key string and expects an array of CLS_ProjectInfo back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjects", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjects(ByVal SerialKey As String) As CLS_ProjectInfo()
            ' The serial key is sent as given, including Nothing or an empty string. No checking
            ' happens on the client side.
            Dim results() As Object = Me.Invoke("GetProjects", New Object() {SerialKey})
            ' The cast is to an array type. A Nothing result gives a Nothing array rather than an
            ' empty one, so callers that loop over the result should test for Nothing first.
            Return CType(results(0),CLS_ProjectInfo())
        End Function
        
        ''' <summary>
        ''' The shorter overload passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetProjectsAsync(ByVal SerialKey As String)
            ' The serial key goes through unchanged.
            Me.GetProjectsAsync(SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' This overload is the only place where the GetProjects callback is created and the
        ''' asynchronous request begins.
        ''' </summary>
        Public Overloads Sub GetProjectsAsync(ByVal SerialKey As String, ByVal userState As Object)
            ' The field starts as Nothing because fields of reference type are not initialised in
            ' the constructor.
            If (Me.GetProjectsOperationCompleted Is Nothing) Then
                ' The cached delegate targets OnGetProjectsOperationCompleted.
                Me.GetProjectsOperationCompleted = AddressOf Me.OnGetProjectsOperationCompleted
            End If
            ' The call returns at once. Any exception from the request appears later as the Error
            ' value in GetProjectsCompleted, not here.
            Me.InvokeAsync("GetProjects", New Object() {SerialKey}, Me.GetProjectsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs after the request has finished, with the outcome packed into arg.
        ''' </summary>
        Private Sub OnGetProjectsOperationCompleted(ByVal arg As Object)
            ' The test skips all work when nobody is listening.
            If (Not (Me.GetProjectsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array goes to GetProjectsCompletedEventArgs, which is responsible
                ' for exposing the project array.
                RaiseEvent GetProjectsCompleted(Me, New GetProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function GetLicense(ByVal SerialKey As String) As CLS_LicenseInfo
            ' GetLicense sends the serial key and casts the first result to CLS_LicenseInfo.
            Dim results() As Object = Me.Invoke("GetLicense", New Object() {SerialKey})
            ' A Nothing result is returned as Nothing; only a value of another type makes CType
            ' throw.
            Return CType(results(0),CLS_LicenseInfo)
        End Function
        
        ''' <summary>
        ''' This forwards with Nothing as the state.
        ''' </summary>
        Public Overloads Sub GetLicenseAsync(ByVal SerialKey As String)
            ' The serial key is passed on unchanged.
            Me.GetLicenseAsync(SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' The two-argument form creates the callback if needed and starts the request.
        ''' </summary>
        Public Overloads Sub GetLicenseAsync(ByVal SerialKey As String, ByVal userState As Object)
            ' This guards the one-time creation of the GetLicense callback.
            If (Me.GetLicenseOperationCompleted Is Nothing) Then
                ' The delegate is bound to this instance's completion handler.
                Me.GetLicenseOperationCompleted = AddressOf Me.OnGetLicenseOperationCompleted
            End If
            ' The same single-element array as the blocking method, so both paths send the same
            ' request.
            Me.InvokeAsync("GetLicense", New Object() {SerialKey}, Me.GetLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked once for each asynchronous GetLicense call that finishes, is cancelled or fails.
        ''' </summary>
        Private Sub OnGetLicenseOperationCompleted(ByVal arg As Object)
            ' The outcome is dropped when no handler is attached.
            If (Not (Me.GetLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four framework values are handed to the typed arguments in their
                ' constructor's order.
                RaiseEvent GetLicenseCompleted(Me, New GetLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CanCreateNewProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function CanCreateNewProject(ByVal SerialKey As String) As Boolean
            ' CanCreateNewProject sends only the serial key. The yes-or-no answer comes back as
            ' the first result.
            Dim results() As Object = Me.Invoke("CanCreateNewProject", New Object() {SerialKey})
            ' Because CType turns Nothing into False, a reply with no value is indistinguishable
            ' from a negative answer.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The state defaults to Nothing in this form.
        ''' </summary>
        Public Overloads Sub CanCreateNewProjectAsync(ByVal SerialKey As String)
            ' This forwards the serial key unchanged.
            Me.CanCreateNewProjectAsync(SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState given here is what the completed event reports back.
        ''' </summary>
        Public Overloads Sub CanCreateNewProjectAsync(ByVal SerialKey As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.CanCreateNewProjectOperationCompleted Is Nothing) Then
                ' The delegate is created once and then kept.
                Me.CanCreateNewProjectOperationCompleted = AddressOf Me.OnCanCreateNewProjectOperationCompleted
            End If
            ' The asynchronous request mirrors the blocking one exactly.
            Me.InvokeAsync("CanCreateNewProject", New Object() {SerialKey}, Me.CanCreateNewProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This turns the framework callback into the public CanCreateNewProjectCompleted event.
        ''' </summary>
        Private Sub OnCanCreateNewProjectOperationCompleted(ByVal arg As Object)
            ' Without handlers, nothing is built or raised.
            If (Not (Me.CanCreateNewProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw values are passed on without any interpretation here.
                RaiseEvent CanCreateNewProjectCompleted(Me, New CanCreateNewProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerifyLicenseExpiration", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function VerifyLicenseExpiration(ByVal SerialKey As String) As String
            ' VerifyLicenseExpiration returns its answer as a String, not as a date or a flag. Any
            ' meaning inside that text is not interpreted by this client.
            Dim results() As Object = Me.Invoke("VerifyLicenseExpiration", New Object() {SerialKey})
            ' If results(0) is Nothing, the method returns Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This supplies Nothing as userState.
        ''' </summary>
        Public Overloads Sub VerifyLicenseExpirationAsync(ByVal SerialKey As String)
            ' The serial key is passed through unchanged.
            Me.VerifyLicenseExpirationAsync(SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' This starts the asynchronous check and sets up the callback on first use.
        ''' </summary>
        Public Overloads Sub VerifyLicenseExpirationAsync(ByVal SerialKey As String, ByVal userState As Object)
            ' The same lazy-creation guard as the other operations.
            If (Me.VerifyLicenseExpirationOperationCompleted Is Nothing) Then
                ' The delegate is cached in its own field.
                Me.VerifyLicenseExpirationOperationCompleted = AddressOf Me.OnVerifyLicenseExpirationOperationCompleted
            End If
            ' The one-element argument array carries only the serial key.
            Me.InvokeAsync("VerifyLicenseExpiration", New Object() {SerialKey}, Me.VerifyLicenseExpirationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises VerifyLicenseExpirationCompleted for each finished asynchronous call.
        ''' </summary>
        Private Sub OnVerifyLicenseExpirationOperationCompleted(ByVal arg As Object)
            ' Returns at once when no handler is attached.
            If (Not (Me.VerifyLicenseExpirationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result stays inside the results array that goes to the typed
                ' arguments.
                RaiseEvent VerifyLicenseExpirationCompleted(Me, New VerifyLicenseExpirationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SaveSecurityInfo sends an Integer followed by four Strings. Because four parameters
        ''' share the String type, swapping two of them at a call site still compiles, but the
        ''' values then arrive in the wrong elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveSecurityInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveSecurityInfo(ByVal LicenseId As Integer, ByVal SecurityCode As String, ByVal Email As String, ByVal SecretQuestion As String, ByVal SecretAnswer As String) As Boolean
            ' The array order LicenseId, SecurityCode, Email, SecretQuestion, SecretAnswer must
            ' match the parameter list one for one. Each parameter name becomes an element name in
            ' the request.
            Dim results() As Object = Me.Invoke("SaveSecurityInfo", New Object() {LicenseId, SecurityCode, Email, SecretQuestion, SecretAnswer})
            ' A Nothing result converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' This forwards all five values plus a Nothing state.
        ''' </summary>
        Public Overloads Sub SaveSecurityInfoAsync(ByVal LicenseId As Integer, ByVal SecurityCode As String, ByVal Email As String, ByVal SecretQuestion As String, ByVal SecretAnswer As String)
            ' The forwarding call keeps the same argument order as the signature.
            Me.SaveSecurityInfoAsync(LicenseId, SecurityCode, Email, SecretQuestion, SecretAnswer, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the sixth argument and is never sent to the service. It only travels with
        ''' the pending call.
        ''' </summary>
        Public Overloads Sub SaveSecurityInfoAsync(ByVal LicenseId As Integer, ByVal SecurityCode As String, ByVal Email As String, ByVal SecretQuestion As String, ByVal SecretAnswer As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.SaveSecurityInfoOperationCompleted Is Nothing) Then
                ' Creates and caches the delegate for this operation.
                Me.SaveSecurityInfoOperationCompleted = AddressOf Me.OnSaveSecurityInfoOperationCompleted
            End If
            ' The asynchronous array must list the five values in the same order as the blocking
            ' method's array.
            Me.InvokeAsync("SaveSecurityInfo", New Object() {LicenseId, SecurityCode, Email, SecretQuestion, SecretAnswer}, Me.SaveSecurityInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveSecurityInfoCompleted when an asynchronous call finishes.
        ''' </summary>
        Private Sub OnSaveSecurityInfoOperationCompleted(ByVal arg As Object)
            ' Outcomes with no listener are dropped.
            If (Not (Me.SaveSecurityInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean result stays packed in the results array.
                RaiseEvent SaveSecurityInfoCompleted(Me, New SaveSecurityInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecoverSecurityCode", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function RecoverSecurityCode(ByVal LicenseId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("RecoverSecurityCode", New Object() {LicenseId})
            ' As with the other Boolean operations, Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The one-argument form uses Nothing as the state.
        ''' </summary>
        Public Overloads Sub RecoverSecurityCodeAsync(ByVal LicenseId As Integer)
            ' Only the LicenseId is sent. The Boolean reply is the only feedback this client gets
            ' from the operation.
            Me.RecoverSecurityCodeAsync(LicenseId, Nothing)
        End Sub
        
        ''' <summary>
        ''' This starts the asynchronous request and creates the callback on first use.
        ''' </summary>
        Public Overloads Sub RecoverSecurityCodeAsync(ByVal LicenseId As Integer, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.RecoverSecurityCodeOperationCompleted Is Nothing) Then
                ' The delegate is bound to OnRecoverSecurityCodeOperationCompleted.
                Me.RecoverSecurityCodeOperationCompleted = AddressOf Me.OnRecoverSecurityCodeOperationCompleted
            End If
            ' The Integer is boxed into the argument array here.
            Me.InvokeAsync("RecoverSecurityCode", New Object() {LicenseId}, Me.RecoverSecurityCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RecoverSecurityCodeCompleted when the call is done.
        ''' </summary>
        Private Sub OnRecoverSecurityCodeOperationCompleted(ByVal arg As Object)
            ' The result is discarded when nothing is subscribed.
            If (Not (Me.RecoverSecurityCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The framework values are forwarded in constructor order.
                RaiseEvent RecoverSecurityCodeCompleted(Me, New RecoverSecurityCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMinetraConnectionInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function GetMinetraConnectionInfo() As CLS_ServerInfo
            ' GetMinetraConnectionInfo takes no parameters, so the empty array is the whole
            ' request body apart from the header.
            Dim results() As Object = Me.Invoke("GetMinetraConnectionInfo", New Object(-1) {})
            ' The first result is cast to CLS_ServerInfo. A Nothing reply gives Nothing.
            Return CType(results(0),CLS_ServerInfo)
        End Function
        
        ''' <summary>
        ''' The parameterless Async form only supplies a Nothing state.
        ''' </summary>
        Public Overloads Sub GetMinetraConnectionInfoAsync()
            ' This forwards to the overload that takes a state.
            Me.GetMinetraConnectionInfoAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the only argument of this overload, because the operation itself has none.
        ''' </summary>
        Public Overloads Sub GetMinetraConnectionInfoAsync(ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetMinetraConnectionInfoOperationCompleted Is Nothing) Then
                ' The delegate is cached for later calls.
                Me.GetMinetraConnectionInfoOperationCompleted = AddressOf Me.OnGetMinetraConnectionInfoOperationCompleted
            End If
            ' The empty array matches the blocking call.
            Me.InvokeAsync("GetMinetraConnectionInfo", New Object(-1) {}, Me.GetMinetraConnectionInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetMinetraConnectionInfoCompleted.
        ''' </summary>
        Private Sub OnGetMinetraConnectionInfoOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the server information is discarded.
            If (Not (Me.GetMinetraConnectionInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The CLS_ServerInfo value stays inside the results array at this point.
                RaiseEvent GetMinetraConnectionInfoCompleted(Me, New GetMinetraConnectionInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatabaseUse", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatabaseUse(ByVal ProjectId As Integer) As Integer
            ' GetDatabaseUse sends one Integer ProjectId and expects an Integer back.
            Dim results() As Object = Me.Invoke("GetDatabaseUse", New Object() {ProjectId})
            ' A Nothing result becomes 0 under CType, so callers cannot tell an empty reply from a
            ' real zero.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDatabaseUseAsync(ByVal ProjectId As Integer)
            Me.GetDatabaseUseAsync(ProjectId, Nothing)
        End Sub
        
        ''' <summary>
        ''' This starts the asynchronous call and creates the callback on first use.
        ''' </summary>
        Public Overloads Sub GetDatabaseUseAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetDatabaseUseOperationCompleted Is Nothing) Then
                ' Caches the delegate for this operation.
                Me.GetDatabaseUseOperationCompleted = AddressOf Me.OnGetDatabaseUseOperationCompleted
            End If
            ' The ProjectId is boxed into the argument array.
            Me.InvokeAsync("GetDatabaseUse", New Object() {ProjectId}, Me.GetDatabaseUseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDatabaseUseCompleted.
        ''' </summary>
        Private Sub OnGetDatabaseUseOperationCompleted(ByVal arg As Object)
            ' The result is dropped when there are no listeners.
            If (Not (Me.GetDatabaseUseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The framework's values are forwarded as they arrived.
                RaiseEvent GetDatabaseUseCompleted(Me, New GetDatabaseUseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function DeleteProject(ByVal ProjectId As Integer) As Boolean
            ' DeleteProject sends only the ProjectId. Nothing on the client side asks for
            ' confirmation, so each call goes straight to the service.
            Dim results() As Object = Me.Invoke("DeleteProject", New Object() {ProjectId})
            ' A Nothing result reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The one-argument form supplies a Nothing state.
        ''' </summary>
        Public Overloads Sub DeleteProjectAsync(ByVal ProjectId As Integer)
            Me.DeleteProjectAsync(ProjectId, Nothing)
        End Sub
        
        ''' <summary>
        ''' This starts the asynchronous delete and creates the callback on first use.
        ''' </summary>
        Public Overloads Sub DeleteProjectAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.DeleteProjectOperationCompleted Is Nothing) Then
                ' The delegate is created once for this operation.
                Me.DeleteProjectOperationCompleted = AddressOf Me.OnDeleteProjectOperationCompleted
            End If
            ' The argument array is the same as in the blocking DeleteProject.
            Me.InvokeAsync("DeleteProject", New Object() {ProjectId}, Me.DeleteProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeleteProjectCompleted.
        ''' </summary>
        Private Sub OnDeleteProjectOperationCompleted(ByVal arg As Object)
            ' No handler means the outcome of the delete is not reported anywhere.
            If (Not (Me.DeleteProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The values are forwarded in constructor order.
                RaiseEvent DeleteProjectCompleted(Me, New DeleteProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProject(ByVal ProjectId As Integer) As CLS_ProjectInfo
            ' GetProject looks up a project by its Integer id and casts the reply to
            ' CLS_ProjectInfo.
            Dim results() As Object = Me.Invoke("GetProject", New Object() {ProjectId})
            ' A Nothing reply is returned as Nothing.
            Return CType(results(0),CLS_ProjectInfo)
        End Function
        
        ''' <summary>
        ''' This forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetProjectAsync(ByVal ProjectId As Integer)
            Me.GetProjectAsync(ProjectId, Nothing)
        End Sub
        
        ''' <summary>
        ''' This starts the asynchronous lookup.
        ''' </summary>
        Public Overloads Sub GetProjectAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetProjectOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetProjectOperationCompleted = AddressOf Me.OnGetProjectOperationCompleted
            End If
            ' The single boxed ProjectId forms the request parameters.
            Me.InvokeAsync("GetProject", New Object() {ProjectId}, Me.GetProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProjectCompleted.
        ''' </summary>
        Private Sub OnGetProjectOperationCompleted(ByVal arg As Object)
            ' Dropped when no one listens.
            If (Not (Me.GetProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw values go to the typed arguments.
                RaiseEvent GetProjectCompleted(Me, New GetProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectByCode", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectByCode(ByVal SerialKey As String, ByVal ProjectCode As String) As CLS_ProjectInfo
            ' SerialKey comes first and ProjectCode second. Both are Strings, so the compiler
            ' cannot catch arguments given in the wrong order.
            Dim results() As Object = Me.Invoke("GetProjectByCode", New Object() {SerialKey, ProjectCode})
            ' The reply is cast to CLS_ProjectInfo; Nothing stays Nothing.
            Return CType(results(0),CLS_ProjectInfo)
        End Function
        
        ''' <summary>
        ''' Forwards both strings with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetProjectByCodeAsync(ByVal SerialKey As String, ByVal ProjectCode As String)
            Me.GetProjectByCodeAsync(SerialKey, ProjectCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' This starts the asynchronous lookup by code.
        ''' </summary>
        Public Overloads Sub GetProjectByCodeAsync(ByVal SerialKey As String, ByVal ProjectCode As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetProjectByCodeOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetProjectByCodeOperationCompleted = AddressOf Me.OnGetProjectByCodeOperationCompleted
            End If
            ' The array order must match GetProjectByCode's parameters.
            Me.InvokeAsync("GetProjectByCode", New Object() {SerialKey, ProjectCode}, Me.GetProjectByCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProjectByCodeCompleted.
        ''' </summary>
        Private Sub OnGetProjectByCodeOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetProjectByCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The values are forwarded unchanged.
                RaiseEvent GetProjectByCodeCompleted(Me, New GetProjectByCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LoadBlacklist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadBlacklist() As Integer
            ' LoadBlacklist has no parameters. The only input the service gets is the
            ' authentication header.
            Dim results() As Object = Me.Invoke("LoadBlacklist", New Object(-1) {})
            ' The Integer result is 0 when results(0) is Nothing.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub LoadBlacklistAsync()
            Me.LoadBlacklistAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The state is the only argument here.
        ''' </summary>
        Public Overloads Sub LoadBlacklistAsync(ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.LoadBlacklistOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.LoadBlacklistOperationCompleted = AddressOf Me.OnLoadBlacklistOperationCompleted
            End If
            ' The empty array matches the blocking call.
            Me.InvokeAsync("LoadBlacklist", New Object(-1) {}, Me.LoadBlacklistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises LoadBlacklistCompleted.
        ''' </summary>
        Private Sub OnLoadBlacklistOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.LoadBlacklistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent LoadBlacklistCompleted(Me, New LoadBlacklistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LoadBlacklistIndividual", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function LoadBlacklistIndividual() As Integer
            ' LoadBlacklistIndividual is a separate operation from LoadBlacklist, with its own
            ' SOAPAction, callback and event, even though both signatures are empty.
            Dim results() As Object = Me.Invoke("LoadBlacklistIndividual", New Object(-1) {})
            ' Nothing converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub LoadBlacklistIndividualAsync()
            Me.LoadBlacklistIndividualAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub LoadBlacklistIndividualAsync(ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.LoadBlacklistIndividualOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.LoadBlacklistIndividualOperationCompleted = AddressOf Me.OnLoadBlacklistIndividualOperationCompleted
            End If
            ' The empty array matches the blocking call.
            Me.InvokeAsync("LoadBlacklistIndividual", New Object(-1) {}, Me.LoadBlacklistIndividualOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises LoadBlacklistIndividualCompleted.
        ''' </summary>
        Private Sub OnLoadBlacklistIndividualOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.LoadBlacklistIndividualCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent LoadBlacklistIndividualCompleted(Me, New LoadBlacklistIndividualCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExistsRFC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function ExistsRFC(ByVal RFC As String) As Integer
            ' ExistsRFC sends one string under the element name RFC and returns an Integer, not a
            ' Boolean. The meaning of the number comes from the service, not from this client.
            Dim results() As Object = Me.Invoke("ExistsRFC", New Object() {RFC})
            ' Nothing converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub ExistsRFCAsync(ByVal RFC As String)
            Me.ExistsRFCAsync(RFC, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous check.
        ''' </summary>
        Public Overloads Sub ExistsRFCAsync(ByVal RFC As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.ExistsRFCOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.ExistsRFCOperationCompleted = AddressOf Me.OnExistsRFCOperationCompleted
            End If
            ' The RFC string is the only parameter.
            Me.InvokeAsync("ExistsRFC", New Object() {RFC}, Me.ExistsRFCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ExistsRFCCompleted.
        ''' </summary>
        Private Sub OnExistsRFCOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.ExistsRFCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent ExistsRFCCompleted(Me, New ExistsRFCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ListasRFC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function ListasRFC(ByVal RFC As String) As String()
            ' ListasRFC takes the same single RFC string as ExistsRFC but returns a String array.
            Dim results() As Object = Me.Invoke("ListasRFC", New Object() {RFC})
            ' A Nothing reply gives a Nothing array, so test for Nothing before iterating.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub ListasRFCAsync(ByVal RFC As String)
            Me.ListasRFCAsync(RFC, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub ListasRFCAsync(ByVal RFC As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.ListasRFCOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.ListasRFCOperationCompleted = AddressOf Me.OnListasRFCOperationCompleted
            End If
            ' The RFC string is the only element.
            Me.InvokeAsync("ListasRFC", New Object() {RFC}, Me.ListasRFCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ListasRFCCompleted.
        ''' </summary>
        Private Sub OnListasRFCOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.ListasRFCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent ListasRFCCompleted(Me, New ListasRFCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateDemoLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateDemoLicense(ByVal ClientInfo As CLS_ClientInfo) As CLS_LicenseInfo
            ' CreateDemoLicense sends a CLS_ClientInfo and receives a CLS_LicenseInfo. It uses the
            ' same client type that GetLicenseOwner returns and the same license type that
            ' GetLicense returns.
            Dim results() As Object = Me.Invoke("CreateDemoLicense", New Object() {ClientInfo})
            ' A Nothing reply is returned as Nothing.
            Return CType(results(0),CLS_LicenseInfo)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub CreateDemoLicenseAsync(ByVal ClientInfo As CLS_ClientInfo)
            Me.CreateDemoLicenseAsync(ClientInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub CreateDemoLicenseAsync(ByVal ClientInfo As CLS_ClientInfo, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.CreateDemoLicenseOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.CreateDemoLicenseOperationCompleted = AddressOf Me.OnCreateDemoLicenseOperationCompleted
            End If
            ' The ClientInfo reference is placed in the array as is.
            Me.InvokeAsync("CreateDemoLicense", New Object() {ClientInfo}, Me.CreateDemoLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CreateDemoLicenseCompleted.
        ''' </summary>
        Private Sub OnCreateDemoLicenseOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.CreateDemoLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent CreateDemoLicenseCompleted(Me, New CreateDemoLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSatelliteSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As CLS_SatelliteSerialKeyInfo
            ' ProgramCode comes before SerialKey here, the reverse of GetProjectByCode, where the
            ' serial key comes first.
            Dim results() As Object = Me.Invoke("GetSatelliteSerialKey", New Object() {ProgramCode, SerialKey})
            ' The reply is cast to CLS_SatelliteSerialKeyInfo.
            Return CType(results(0),CLS_SatelliteSerialKeyInfo)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetSatelliteSerialKeyAsync(ByVal ProgramCode As String, ByVal SerialKey As String)
            Me.GetSatelliteSerialKeyAsync(ProgramCode, SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetSatelliteSerialKeyAsync(ByVal ProgramCode As String, ByVal SerialKey As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetSatelliteSerialKeyOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetSatelliteSerialKeyOperationCompleted = AddressOf Me.OnGetSatelliteSerialKeyOperationCompleted
            End If
            ' The array keeps the ProgramCode, SerialKey order.
            Me.InvokeAsync("GetSatelliteSerialKey", New Object() {ProgramCode, SerialKey}, Me.GetSatelliteSerialKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetSatelliteSerialKeyCompleted.
        ''' </summary>
        Private Sub OnGetSatelliteSerialKeyOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetSatelliteSerialKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetSatelliteSerialKeyCompleted(Me, New GetSatelliteSerialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterSatellite", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterSatellite(ByVal ProjectId As Decimal, ByVal ProgramCode As String) As Long
            ' ProjectId is a Decimal in this operation, unlike the Integer ProjectId of GetProject
            ' or DeleteProject. Its boxed Decimal is written as a decimal value in the request.
            Dim results() As Object = Me.Invoke("RegisterSatellite", New Object() {ProjectId, ProgramCode})
            ' The reply is converted to Long. Nothing gives 0.
            Return CType(results(0),Long)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub RegisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String)
            Me.RegisterSatelliteAsync(ProjectId, ProgramCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous registration.
        ''' </summary>
        Public Overloads Sub RegisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.RegisterSatelliteOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.RegisterSatelliteOperationCompleted = AddressOf Me.OnRegisterSatelliteOperationCompleted
            End If
            ' The Decimal and the String are boxed in signature order.
            Me.InvokeAsync("RegisterSatellite", New Object() {ProjectId, ProgramCode}, Me.RegisterSatelliteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RegisterSatelliteCompleted.
        ''' </summary>
        Private Sub OnRegisterSatelliteOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.RegisterSatelliteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent RegisterSatelliteCompleted(Me, New RegisterSatelliteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UnregisterSatellite", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnregisterSatellite(ByVal ProjectId As Decimal, ByVal ProgramCode As String) As Boolean
            ' This takes the same Decimal ProjectId and ProgramCode pair as RegisterSatellite but
            ' returns a Boolean.
            Dim results() As Object = Me.Invoke("UnregisterSatellite", New Object() {ProjectId, ProgramCode})
            ' Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub UnregisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String)
            Me.UnregisterSatelliteAsync(ProjectId, ProgramCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub UnregisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.UnregisterSatelliteOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.UnregisterSatelliteOperationCompleted = AddressOf Me.OnUnregisterSatelliteOperationCompleted
            End If
            ' The argument order matches RegisterSatellite's.
            Me.InvokeAsync("UnregisterSatellite", New Object() {ProjectId, ProgramCode}, Me.UnregisterSatelliteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UnregisterSatelliteCompleted.
        ''' </summary>
        Private Sub OnUnregisterSatelliteOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.UnregisterSatelliteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent UnregisterSatelliteCompleted(Me, New UnregisterSatelliteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SatelliteSerialIsValidForRegister", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SatelliteSerialIsValidForRegister(ByVal ProgramCode As String, ByVal SerialKey As String) As String
            ' The parameters are in the same ProgramCode, SerialKey order as
            ' GetSatelliteSerialKey. The answer comes back as text rather than a Boolean.
            Dim results() As Object = Me.Invoke("SatelliteSerialIsValidForRegister", New Object() {ProgramCode, SerialKey})
            ' A Nothing reply is returned as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub SatelliteSerialIsValidForRegisterAsync(ByVal ProgramCode As String, ByVal SerialKey As String)
            Me.SatelliteSerialIsValidForRegisterAsync(ProgramCode, SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous check.
        ''' </summary>
        Public Overloads Sub SatelliteSerialIsValidForRegisterAsync(ByVal ProgramCode As String, ByVal SerialKey As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.SatelliteSerialIsValidForRegisterOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.SatelliteSerialIsValidForRegisterOperationCompleted = AddressOf Me.OnSatelliteSerialIsValidForRegisterOperationCompleted
            End If
            ' Both strings in signature order.
            Me.InvokeAsync("SatelliteSerialIsValidForRegister", New Object() {ProgramCode, SerialKey}, Me.SatelliteSerialIsValidForRegisterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SatelliteSerialIsValidForRegisterCompleted.
        ''' </summary>
        Private Sub OnSatelliteSerialIsValidForRegisterOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.SatelliteSerialIsValidForRegisterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent SatelliteSerialIsValidForRegisterCompleted(Me, New SatelliteSerialIsValidForRegisterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterSatelliteSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterSatelliteSerialKey(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            ' ProjectId is an Integer here, though the related RegisterSatellite takes a Decimal.
            ' Both strings follow in ProgramCode, SerialKey order.
            Dim results() As Object = Me.Invoke("RegisterSatelliteSerialKey", New Object() {ProjectId, ProgramCode, SerialKey})
            ' Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub RegisterSatelliteSerialKeyAsync(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String)
            Me.RegisterSatelliteSerialKeyAsync(ProjectId, ProgramCode, SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub RegisterSatelliteSerialKeyAsync(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.RegisterSatelliteSerialKeyOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.RegisterSatelliteSerialKeyOperationCompleted = AddressOf Me.OnRegisterSatelliteSerialKeyOperationCompleted
            End If
            ' Three elements, in the same order as the parameters.
            Me.InvokeAsync("RegisterSatelliteSerialKey", New Object() {ProjectId, ProgramCode, SerialKey}, Me.RegisterSatelliteSerialKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RegisterSatelliteSerialKeyCompleted.
        ''' </summary>
        Private Sub OnRegisterSatelliteSerialKeyOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.RegisterSatelliteSerialKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent RegisterSatelliteSerialKeyCompleted(Me, New RegisterSatelliteSerialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectSerialKey(ByVal ProjectId As Integer) As CLS_SatelliteSerialKeyInfo()
            ' This returns an array of CLS_SatelliteSerialKeyInfo for one Integer ProjectId.
            Dim results() As Object = Me.Invoke("GetProjectSerialKey", New Object() {ProjectId})
            ' A Nothing reply gives a Nothing array.
            Return CType(results(0),CLS_SatelliteSerialKeyInfo())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetProjectSerialKeyAsync(ByVal ProjectId As Integer)
            Me.GetProjectSerialKeyAsync(ProjectId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetProjectSerialKeyAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetProjectSerialKeyOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetProjectSerialKeyOperationCompleted = AddressOf Me.OnGetProjectSerialKeyOperationCompleted
            End If
            ' The ProjectId is the only element.
            Me.InvokeAsync("GetProjectSerialKey", New Object() {ProjectId}, Me.GetProjectSerialKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProjectSerialKeyCompleted.
        ''' </summary>
        Private Sub OnGetProjectSerialKeyOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetProjectSerialKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetProjectSerialKeyCompleted(Me, New GetProjectSerialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTrainingSatellites", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTrainingSatellites() As CLS_SatelliteInfo()
            ' GetTrainingSatellites has no parameters and returns an array of CLS_SatelliteInfo.
            Dim results() As Object = Me.Invoke("GetTrainingSatellites", New Object(-1) {})
            ' A Nothing reply gives a Nothing array.
            Return CType(results(0),CLS_SatelliteInfo())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetTrainingSatellitesAsync()
            Me.GetTrainingSatellitesAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetTrainingSatellitesAsync(ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetTrainingSatellitesOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetTrainingSatellitesOperationCompleted = AddressOf Me.OnGetTrainingSatellitesOperationCompleted
            End If
            ' The empty array matches the blocking call.
            Me.InvokeAsync("GetTrainingSatellites", New Object(-1) {}, Me.GetTrainingSatellitesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetTrainingSatellitesCompleted.
        ''' </summary>
        Private Sub OnGetTrainingSatellitesOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetTrainingSatellitesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetTrainingSatellitesCompleted(Me, New GetTrainingSatellitesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateTrainingProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function CreateTrainingProject(ByVal TrainingProjectId As Integer, ByVal SerialKey As String) As Integer
            ' CreateTrainingProject sends an Integer TrainingProjectId and then the serial key,
            ' and returns an Integer.
            Dim results() As Object = Me.Invoke("CreateTrainingProject", New Object() {TrainingProjectId, SerialKey})
            ' Nothing converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub CreateTrainingProjectAsync(ByVal TrainingProjectId As Integer, ByVal SerialKey As String)
            Me.CreateTrainingProjectAsync(TrainingProjectId, SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub CreateTrainingProjectAsync(ByVal TrainingProjectId As Integer, ByVal SerialKey As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.CreateTrainingProjectOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.CreateTrainingProjectOperationCompleted = AddressOf Me.OnCreateTrainingProjectOperationCompleted
            End If
            ' Two elements, in signature order.
            Me.InvokeAsync("CreateTrainingProject", New Object() {TrainingProjectId, SerialKey}, Me.CreateTrainingProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CreateTrainingProjectCompleted.
        ''' </summary>
        Private Sub OnCreateTrainingProjectOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.CreateTrainingProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent CreateTrainingProjectCompleted(Me, New CreateTrainingProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetObtenerVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetObtenerVersion() As System.Data.DataTable
            ' The reply is read as a System.Data.DataTable, so the table's schema and rows arrive
            ' together inside the response.
            Dim results() As Object = Me.Invoke("GetObtenerVersion", New Object(-1) {})
            ' A Nothing reply is returned as Nothing rather than as an empty table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetObtenerVersionAsync()
            Me.GetObtenerVersionAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetObtenerVersionAsync(ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetObtenerVersionOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetObtenerVersionOperationCompleted = AddressOf Me.OnGetObtenerVersionOperationCompleted
            End If
            ' The empty array matches the blocking call.
            Me.InvokeAsync("GetObtenerVersion", New Object(-1) {}, Me.GetObtenerVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetObtenerVersionCompleted.
        ''' </summary>
        Private Sub OnGetObtenerVersionOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetObtenerVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetObtenerVersionCompleted(Me, New GetObtenerVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVersionByLicenseAndProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersionByLicenseAndProject(ByVal License As String, ByVal Project As String) As System.Data.DataTable
            ' Both License and Project are Strings here, although other operations take ids as
            ' numbers. The reply is a DataTable.
            Dim results() As Object = Me.Invoke("GetVersionByLicenseAndProject", New Object() {License, Project})
            ' Nothing stays Nothing after the cast.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetVersionByLicenseAndProjectAsync(ByVal License As String, ByVal Project As String)
            Me.GetVersionByLicenseAndProjectAsync(License, Project, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetVersionByLicenseAndProjectAsync(ByVal License As String, ByVal Project As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetVersionByLicenseAndProjectOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetVersionByLicenseAndProjectOperationCompleted = AddressOf Me.OnGetVersionByLicenseAndProjectOperationCompleted
            End If
            ' The License, Project order must match the parameters.
            Me.InvokeAsync("GetVersionByLicenseAndProject", New Object() {License, Project}, Me.GetVersionByLicenseAndProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetVersionByLicenseAndProjectCompleted.
        ''' </summary>
        Private Sub OnGetVersionByLicenseAndProjectOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetVersionByLicenseAndProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetVersionByLicenseAndProjectCompleted(Me, New GetVersionByLicenseAndProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetObtenerUrlDescarga", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetObtenerUrlDescarga(ByVal Version_Solicitada As String) As String
            ' The parameter name Version_Solicitada, underscore included, is the element name the
            ' service receives.
            Dim results() As Object = Me.Invoke("GetObtenerUrlDescarga", New Object() {Version_Solicitada})
            ' The string reply is returned as is. No URL parsing happens on the client side.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetObtenerUrlDescargaAsync(ByVal Version_Solicitada As String)
            Me.GetObtenerUrlDescargaAsync(Version_Solicitada, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetObtenerUrlDescargaAsync(ByVal Version_Solicitada As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetObtenerUrlDescargaOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetObtenerUrlDescargaOperationCompleted = AddressOf Me.OnGetObtenerUrlDescargaOperationCompleted
            End If
            ' The single string is the only element.
            Me.InvokeAsync("GetObtenerUrlDescarga", New Object() {Version_Solicitada}, Me.GetObtenerUrlDescargaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetObtenerUrlDescargaCompleted.
        ''' </summary>
        Private Sub OnGetObtenerUrlDescargaOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetObtenerUrlDescargaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetObtenerUrlDescargaCompleted(Me, New GetObtenerUrlDescargaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFoliosLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFoliosLicense(ByVal License As String) As Integer
            ' GetFoliosLicense sends the license as a String and returns an Integer.
            Dim results() As Object = Me.Invoke("GetFoliosLicense", New Object() {License})
            ' Nothing converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetFoliosLicenseAsync(ByVal License As String)
            Me.GetFoliosLicenseAsync(License, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetFoliosLicenseAsync(ByVal License As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetFoliosLicenseOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetFoliosLicenseOperationCompleted = AddressOf Me.OnGetFoliosLicenseOperationCompleted
            End If
            ' The License string is the only element.
            Me.InvokeAsync("GetFoliosLicense", New Object() {License}, Me.GetFoliosLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFoliosLicenseCompleted.
        ''' </summary>
        Private Sub OnGetFoliosLicenseOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetFoliosLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetFoliosLicenseCompleted(Me, New GetFoliosLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetFoliosLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function SetFoliosLicense(ByVal Movimiento As CLS_FoliosControlInfo) As String
            ' SetFoliosLicense serializes one CLS_FoliosControlInfo object, named Movimiento in
            ' the request, and returns a String rather than a Boolean.
            Dim results() As Object = Me.Invoke("SetFoliosLicense", New Object() {Movimiento})
            ' A Nothing reply is returned as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub SetFoliosLicenseAsync(ByVal Movimiento As CLS_FoliosControlInfo)
            Me.SetFoliosLicenseAsync(Movimiento, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub SetFoliosLicenseAsync(ByVal Movimiento As CLS_FoliosControlInfo, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.SetFoliosLicenseOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.SetFoliosLicenseOperationCompleted = AddressOf Me.OnSetFoliosLicenseOperationCompleted
            End If
            ' The object reference is placed in the array as is.
            Me.InvokeAsync("SetFoliosLicense", New Object() {Movimiento}, Me.SetFoliosLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SetFoliosLicenseCompleted.
        ''' </summary>
        Private Sub OnSetFoliosLicenseOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.SetFoliosLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent SetFoliosLicenseCompleted(Me, New SetFoliosLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFoliosDescargados", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function GetFoliosDescargados(ByVal IdLicencia As Integer, ByVal IdProyecto As Integer) As System.Data.DataTable
            ' IdLicencia and IdProyecto are both Integers, so swapping them at a call site
            ' compiles without warning. The reply is a DataTable.
            Dim results() As Object = Me.Invoke("GetFoliosDescargados", New Object() {IdLicencia, IdProyecto})
            ' Nothing stays Nothing after the cast.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetFoliosDescargadosAsync(ByVal IdLicencia As Integer, ByVal IdProyecto As Integer)
            Me.GetFoliosDescargadosAsync(IdLicencia, IdProyecto, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetFoliosDescargadosAsync(ByVal IdLicencia As Integer, ByVal IdProyecto As Integer, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetFoliosDescargadosOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetFoliosDescargadosOperationCompleted = AddressOf Me.OnGetFoliosDescargadosOperationCompleted
            End If
            ' Two Integers, in signature order.
            Me.InvokeAsync("GetFoliosDescargados", New Object() {IdLicencia, IdProyecto}, Me.GetFoliosDescargadosOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFoliosDescargadosCompleted.
        ''' </summary>
        Private Sub OnGetFoliosDescargadosOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetFoliosDescargadosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetFoliosDescargadosCompleted(Me, New GetFoliosDescargadosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveInfoCambioCFDI33", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function SaveInfoCambioCFDI33(ByVal paramsString As String) As Integer
            ' All of the data travels as the single string paramsString. Any structure inside that
            ' string is neither built nor checked here.
            Dim results() As Object = Me.Invoke("SaveInfoCambioCFDI33", New Object() {paramsString})
            ' Nothing converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub SaveInfoCambioCFDI33Async(ByVal paramsString As String)
            Me.SaveInfoCambioCFDI33Async(paramsString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub SaveInfoCambioCFDI33Async(ByVal paramsString As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.SaveInfoCambioCFDI33OperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.SaveInfoCambioCFDI33OperationCompleted = AddressOf Me.OnSaveInfoCambioCFDI33OperationCompleted
            End If
            ' The single string is the only element.
            Me.InvokeAsync("SaveInfoCambioCFDI33", New Object() {paramsString}, Me.SaveInfoCambioCFDI33OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveInfoCambioCFDI33Completed.
        ''' </summary>
        Private Sub OnSaveInfoCambioCFDI33OperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.SaveInfoCambioCFDI33CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent SaveInfoCambioCFDI33Completed(Me, New SaveInfoCambioCFDI33CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTellMeProjects", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTellMeProjects(ByVal SerialKey As String) As CLS_ProjectTellMeInfo()
            ' This takes the same serial key input as GetProjects but returns an array of
            ' CLS_ProjectTellMeInfo.
            Dim results() As Object = Me.Invoke("GetTellMeProjects", New Object() {SerialKey})
            ' A Nothing reply gives a Nothing array.
            Return CType(results(0),CLS_ProjectTellMeInfo())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetTellMeProjectsAsync(ByVal SerialKey As String)
            Me.GetTellMeProjectsAsync(SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub GetTellMeProjectsAsync(ByVal SerialKey As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.GetTellMeProjectsOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.GetTellMeProjectsOperationCompleted = AddressOf Me.OnGetTellMeProjectsOperationCompleted
            End If
            ' The serial key is the only element.
            Me.InvokeAsync("GetTellMeProjects", New Object() {SerialKey}, Me.GetTellMeProjectsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetTellMeProjectsCompleted.
        ''' </summary>
        Private Sub OnGetTellMeProjectsOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.GetTellMeProjectsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent GetTellMeProjectsCompleted(Me, New GetTellMeProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterTellMe", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")>  _
        Public Function RegisterTellMe(ByVal ProjectId As Decimal, ByVal URL As String) As Long
            ' Visual Basic names are not case-sensitive, so inside this method URL means the
            ' parameter, not the client's Url property. The endpoint is reached here only through
            ' Me.Url. ProjectId is a Decimal, as in RegisterSatellite.
            Dim results() As Object = Me.Invoke("RegisterTellMe", New Object() {ProjectId, URL})
            ' The reply is converted to Long. Nothing gives 0.
            Return CType(results(0),Long)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state; URL is the parameter here too, not the endpoint.
        ''' </summary>
        Public Overloads Sub RegisterTellMeAsync(ByVal ProjectId As Decimal, ByVal URL As String)
            Me.RegisterTellMeAsync(ProjectId, URL, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the asynchronous call.
        ''' </summary>
        Public Overloads Sub RegisterTellMeAsync(ByVal ProjectId As Decimal, ByVal URL As String, ByVal userState As Object)
            ' This guards the one-time creation of the callback.
            If (Me.RegisterTellMeOperationCompleted Is Nothing) Then
                ' Caches the delegate.
                Me.RegisterTellMeOperationCompleted = AddressOf Me.OnRegisterTellMeOperationCompleted
            End If
            ' The parameter value URL is sent as data. It does not change where the request goes.
            Me.InvokeAsync("RegisterTellMe", New Object() {ProjectId, URL}, Me.RegisterTellMeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RegisterTellMeCompleted.
        ''' </summary>
        Private Sub OnRegisterTellMeOperationCompleted(ByVal arg As Object)
            ' Dropped without listeners.
            If (Not (Me.RegisterTellMeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the framework values.
                RaiseEvent RegisterTellMeCompleted(Me, New RegisterTellMeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This cancels the pending asynchronous call that was started with the same userState
        ''' object. Shadows hides the base member with one that only forwards to it, so behaviour
        ''' matches the base method.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' A call started with Nothing as its state cannot be picked out by a particular state
            ' object here. Pass a distinct object to the Async overload when a call may need
            ' cancelling. A cancelled call still raises its completed event, with Cancelled set.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' This decides whether a URL names a local development server. Both the constructor and
        ''' the Url setter use it to switch default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL counts as not local. The constructor relies on this: the first Url
            ' assignment runs this check on a base Url that has not been set yet.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Returning False here means an unset base Url never counts as local, so the first
                ' Url assignment cannot turn credentials off.
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed URL. So every URL
            ' that reaches this check, including the one from settings, has to be absolute.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Upper or lower case in the host makes no difference, because the comparison
                ' ignores case.
                Return true
            End If
            ' Every other URL, remote or on a low port, counts as not local.
            Return false
        End Function
    End Class
    
End Namespace
