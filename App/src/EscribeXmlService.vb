' Acts as a client for a remote SOAP service that writes, joins, checks, deletes and reads XML and
' report files. Each of its six remote operations comes in three forms: a blocking call, a
' Begin/End pair, and an event-style Async method that reports back through a list of handlers.
' The constructor reads the endpoint from application settings. If that endpoint is on localhost
' at a port of 1024 or above, it also turns on the process's default credentials. The
' useDefaultCredentialsSetExplicitly flag ties credentials to the URL, so a later change through
' SetServiceUrl can switch credentials off only when they were switched on automatically. Handler
' lists change through lock-free compare-and-swap loops, and each completion reads its list once.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

''' <summary>
''' The binding attribute gives the binding name and XML namespace that the base protocol uses when
''' it builds requests. DebuggerStepThrough makes the debugger step over these members instead of
''' into them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="ServicioEscribeXMLSoap", [Namespace]:="http://tempuri.org/WS_EscribeXML/Service1")>  _
Public NotInheritable Class EscribeXmlService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' These are completion callbacks handed to InvokeAsync, one per operation. Each is created on
    ''' the first Async call of its operation and then reused, so every asynchronous call of that
    ''' operation comes back through the same On...OperationCompleted method.
    ''' </summary>
    Private JuntaTrozosXMLOperationCompleted As  _
    System.Threading.SendOrPostCallback
    
    Private EscribeXMLOperationCompleted As  _
    System.Threading.SendOrPostCallback
    
    Private EscribeXMLTempOperationCompleted As  _
    System.Threading.SendOrPostCallback
    
    Private ExisteRPTOperationCompleted As  _
    System.Threading.SendOrPostCallback
    
    Private BorraXMLTempOperationCompleted As  _
    System.Threading.SendOrPostCallback
    
    Private GetTempOperationCompleted As  _
    System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' True means the credential setting was chosen by a caller, or the endpoint was not local at
    ''' construction. False means the constructor switched credentials on by itself for a localhost
    ''' endpoint. SetServiceUrl resets credentials only in the False case.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    ''' <summary>
    ''' These are multicast handler lists, one per operation. Nothing means no subscribers; a
    ''' completion then returns without building event args.
    ''' </summary>
    Private juntaTrozosXmlCompletedHandlers As JuntaTrozosXmlCompletedEventHandler
    
    Private escribeXmlCompletedHandlers As EscribeXmlCompletedEventHandler
    
    Private escribeXmlTempCompletedHandlers As EscribeXmlTempCompletedEventHandler
    
    Private existeRptCompletedHandlers As ExisteRptCompletedEventHandler
    
    Private borraXmlTempCompletedHandlers As BorraXmlTempCompletedEventHandler
    
    Private getTempCompletedHandlers As GetTempCompletedEventHandler
    
    Public Sub New()
        MyBase.New
        ' The URL goes through SetServiceUrl instead of a direct Url assignment, so construction
        ' follows the same credential rule as later URL changes.
        Me.SetServiceUrl(My.MySettings.GetInstance().ReportesX_WSxml_ServicioEscribeXML)
        ' Example: an endpoint on host localhost at port 8080 passes the local test, so default
        ' credentials are enabled. A remote host, or localhost on the default http port 80, takes
        ' the Else branch.
        If (Me.IsLocalFileSystemWebService(Me.GetServiceUrl()) = true) Then
            Me.SetUseDefaultCredentials(true)
            ' This must come after SetUseDefaultCredentials, because that call marks the choice as
            ' explicit. Clearing the flag here records that the change was automatic.
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            ' Any other endpoint counts as explicitly configured, so later URL changes leave
            ' credentials as they are.
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    Public Function GetServiceUrl() As String
        Return Me.Url
    End Function
    
    Public Sub SetServiceUrl(ByVal value As String)
        ' Credentials are switched off only when all three conditions hold: the current URL is
        ' local, credentials were enabled automatically, and the new URL is not local. Example:
        ' moving from localhost:8080 to a remote host right after construction disables them. The
        ' same move after a caller has used SetUseDefaultCredentials leaves them unchanged.
        If (((Me.IsLocalFileSystemWebService(Me.Url) = true)  _
                    AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                    AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
            Me.UseDefaultCredentials = false
        End If
        ' The assignment comes after the check because the check needs the old URL.
        Me.Url = value
    End Sub
    
    Public Function GetUseDefaultCredentials() As Boolean
        Return Me.UseDefaultCredentials
    End Function
    
    Public Sub SetUseDefaultCredentials(ByVal value As Boolean)
        Me.UseDefaultCredentials = value
        ' Any direct change marks the flag, so SetServiceUrl stops adjusting credentials from then
        ' on.
        Me.useDefaultCredentialsSetExplicitly = true
    End Sub
    
    ''' <summary>
    ''' Adds a handler without a lock. The loop builds a new combined delegate from a snapshot of
    ''' the field and stores it only if the field still holds that snapshot. Delegates are
    ''' immutable, so readers always see either the old list or the new one, never a partial list.
    ''' </summary>
    Public Sub AddJuntaTrozosXmlCompleted(ByVal handler As JuntaTrozosXmlCompletedEventHandler)
        Dim current As JuntaTrozosXmlCompletedEventHandler = Me.juntaTrozosXmlCompletedHandlers
        Dim previous As JuntaTrozosXmlCompletedEventHandler
        Do
            previous = current
            Dim combined As JuntaTrozosXmlCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), JuntaTrozosXmlCompletedEventHandler)
            ' CompareExchange returns whatever the field held. If that equals previous, the swap
            ' happened. If not, another thread changed the list, and the loop retries from that
            ' newer value so its change is not lost.
            current = System.Threading.Interlocked.CompareExchange(Me.juntaTrozosXmlCompletedHandlers, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    ''' <summary>
    ''' Uses the same retry loop with Delegate.Remove. Removing a handler that is not subscribed
    ''' leaves the list as it was. Removing the last handler leaves the field Nothing. A handler
    ''' added twice loses only its last occurrence per call.
    ''' </summary>
    Public Sub RemoveJuntaTrozosXmlCompleted(ByVal handler As JuntaTrozosXmlCompletedEventHandler)
        Dim current As JuntaTrozosXmlCompletedEventHandler = Me.juntaTrozosXmlCompletedHandlers
        Dim previous As JuntaTrozosXmlCompletedEventHandler
        Do
            previous = current
            Dim remaining As JuntaTrozosXmlCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), JuntaTrozosXmlCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.juntaTrozosXmlCompletedHandlers, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    ''' <summary>
    ''' Uses the same compare-and-swap pattern for the EscribeXML completion list.
    ''' </summary>
    Public Sub AddEscribeXmlCompleted(ByVal handler As EscribeXmlCompletedEventHandler)
        Dim current As EscribeXmlCompletedEventHandler = Me.escribeXmlCompletedHandlers
        Dim previous As EscribeXmlCompletedEventHandler
        Do
            previous = current
            Dim combined As EscribeXmlCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), EscribeXmlCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXmlCompletedHandlers, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    Public Sub RemoveEscribeXmlCompleted(ByVal handler As EscribeXmlCompletedEventHandler)
        Dim current As EscribeXmlCompletedEventHandler = Me.escribeXmlCompletedHandlers
        Dim previous As EscribeXmlCompletedEventHandler
        Do
            previous = current
            Dim remaining As EscribeXmlCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), EscribeXmlCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXmlCompletedHandlers, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    ''' <summary>
    ''' Uses the same compare-and-swap pattern for the EscribeXMLTemp completion list.
    ''' </summary>
    Public Sub AddEscribeXmlTempCompleted(ByVal handler As EscribeXmlTempCompletedEventHandler)
        Dim current As EscribeXmlTempCompletedEventHandler = Me.escribeXmlTempCompletedHandlers
        Dim previous As EscribeXmlTempCompletedEventHandler
        Do
            previous = current
            Dim combined As EscribeXmlTempCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), EscribeXmlTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXmlTempCompletedHandlers, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    Public Sub RemoveEscribeXmlTempCompleted(ByVal handler As EscribeXmlTempCompletedEventHandler)
        Dim current As EscribeXmlTempCompletedEventHandler = Me.escribeXmlTempCompletedHandlers
        Dim previous As EscribeXmlTempCompletedEventHandler
        Do
            previous = current
            Dim remaining As EscribeXmlTempCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), EscribeXmlTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXmlTempCompletedHandlers, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    ''' <summary>
    ''' Uses the same compare-and-swap pattern for the ExisteRPT completion list.
    ''' </summary>
    Public Sub AddExisteRptCompleted(ByVal handler As ExisteRptCompletedEventHandler)
        Dim current As ExisteRptCompletedEventHandler = Me.existeRptCompletedHandlers
        Dim previous As ExisteRptCompletedEventHandler
        Do
            previous = current
            Dim combined As ExisteRptCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), ExisteRptCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.existeRptCompletedHandlers, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    Public Sub RemoveExisteRptCompleted(ByVal handler As ExisteRptCompletedEventHandler)
        Dim current As ExisteRptCompletedEventHandler = Me.existeRptCompletedHandlers
        Dim previous As ExisteRptCompletedEventHandler
        Do
            previous = current
            Dim remaining As ExisteRptCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), ExisteRptCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.existeRptCompletedHandlers, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    ''' <summary>
    ''' Uses the same compare-and-swap pattern for the BorraXMLTemp completion list.
    ''' </summary>
    Public Sub AddBorraXmlTempCompleted(ByVal handler As BorraXmlTempCompletedEventHandler)
        Dim current As BorraXmlTempCompletedEventHandler = Me.borraXmlTempCompletedHandlers
        Dim previous As BorraXmlTempCompletedEventHandler
        Do
            previous = current
            Dim combined As BorraXmlTempCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), BorraXmlTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.borraXmlTempCompletedHandlers, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    Public Sub RemoveBorraXmlTempCompleted(ByVal handler As BorraXmlTempCompletedEventHandler)
        Dim current As BorraXmlTempCompletedEventHandler = Me.borraXmlTempCompletedHandlers
        Dim previous As BorraXmlTempCompletedEventHandler
        Do
            previous = current
            Dim remaining As BorraXmlTempCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), BorraXmlTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.borraXmlTempCompletedHandlers, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    ''' <summary>
    ''' Uses the same compare-and-swap pattern for the GetTemp completion list.
    ''' </summary>
    Public Sub AddGetTempCompleted(ByVal handler As GetTempCompletedEventHandler)
        Dim current As GetTempCompletedEventHandler = Me.getTempCompletedHandlers
        Dim previous As GetTempCompletedEventHandler
        Do
            previous = current
            Dim combined As GetTempCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), GetTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.getTempCompletedHandlers, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    Public Sub RemoveGetTempCompleted(ByVal handler As GetTempCompletedEventHandler)
        Dim current As GetTempCompletedEventHandler = Me.getTempCompletedHandlers
        Dim previous As GetTempCompletedEventHandler
        Do
            previous = current
            Dim remaining As GetTempCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), GetTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.getTempCompletedHandlers, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    ''' <summary>
    ''' In document/literal wrapped style, the arguments become child elements of one request
    ''' element in the service namespace. The first string becomes the SOAPAction header.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/JuntaTrozosXML", RequestNamespace:="http"& _ 
        "://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function JuntaTrozosXML(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String) As Boolean
        ' Invoke finds this method's SOAP metadata by the name given, so the string must match the
        ' method's name. It serializes the array in parameter order, blocks until the reply
        ' arrives, and returns the reply values with the return value at index 0.
        Dim results() As Object = Me.Invoke("JuntaTrozosXML", New Object() {Nombre, NombreOriginal, NombreArchTemp})
        ' A SOAP fault or transport error comes out of Invoke as an exception, so this cast runs
        ' only when a reply was read.
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' Starts the same request without blocking. The callback runs when the request finishes, and
    ''' asyncState comes back in the returned IAsyncResult.
    ''' </summary>
    Public Function BeginJuntaTrozosXml(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("JuntaTrozosXML", New Object() {Nombre, NombreOriginal, NombreArchTemp}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Needs the IAsyncResult from BeginJuntaTrozosXml. EndInvoke blocks if the call is still
    ''' running and rethrows any error from it.
    ''' </summary>
    Public Function EndJuntaTrozosXml(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' This overload passes Nothing as userState, so the completion args carry no state to tell
    ''' this call apart from others.
    ''' </summary>
    Public Overloads Sub JuntaTrozosXmlAsync(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String)
        Me.JuntaTrozosXmlAsync(Nombre, NombreOriginal, NombreArchTemp, Nothing)
    End Sub
    
    ''' <summary>
    ''' The callback is created once and cached. Each call then posts its completion back through
    ''' the AsyncOperation that InvokeAsync captures, so handlers run on the caller's
    ''' synchronization context, such as a forms UI thread.
    ''' </summary>
    Public Overloads Sub JuntaTrozosXmlAsync(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String, ByVal userState As Object)
        If (Me.JuntaTrozosXMLOperationCompleted Is Nothing) Then
            Me.JuntaTrozosXMLOperationCompleted = AddressOf Me.OnJuntaTrozosXMLOperationCompleted
        End If
        Me.InvokeAsync("JuntaTrozosXML", New Object() {Nombre, NombreOriginal, NombreArchTemp}, Me.JuntaTrozosXMLOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Receives the base class's InvokeCompletedEventArgs.
    ''' </summary>
    Private Sub OnJuntaTrozosXMLOperationCompleted(ByVal arg As Object)
        If (Not (Me.juntaTrozosXmlCompletedHandlers) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The field is copied to a local once, so a Remove on another thread between the check
            ' and the call cannot leave the call on Nothing.
            Dim handler As JuntaTrozosXmlCompletedEventHandler = Me.juntaTrozosXmlCompletedHandlers
            If handler IsNot Nothing Then
                ' Results, Error, Cancelled and UserState pass through unchanged. A handler should
                ' test Error and Cancelled before trusting the result.
                handler.Invoke(Me, New BoolCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' The DataSet argument is written into the SOAP body by XML serialization along with its
    ''' schema, so a large data set makes a large request.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/EscribeXML", RequestNamespace:="http"& _ 
        "://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EscribeXML(ByVal DS As System.Data.DataSet, ByVal Nombre As String) As Boolean
        ' The argument order must match the parameter list, because the array is serialized by
        ' position.
        Dim results() As Object = Me.Invoke("EscribeXML", New Object() {DS, Nombre})
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' This is the non-blocking start of EscribeXML; finish it with EndEscribeXml.
    ''' </summary>
    Public Function BeginEscribeXml(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("EscribeXML", New Object() {DS, Nombre}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the call ends and rethrows any remote or transport error.
    ''' </summary>
    Public Function EndEscribeXml(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    Public Overloads Sub EscribeXmlAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String)
        Me.EscribeXmlAsync(DS, Nombre, Nothing)
    End Sub
    
    ''' <summary>
    ''' Uses the same lazy callback set-up as the other Async methods.
    ''' </summary>
    Public Overloads Sub EscribeXmlAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal userState As Object)
        If (Me.EscribeXMLOperationCompleted Is Nothing) Then
            Me.EscribeXMLOperationCompleted = AddressOf Me.OnEscribeXMLOperationCompleted
        End If
        Me.InvokeAsync("EscribeXML", New Object() {DS, Nombre}, Me.EscribeXMLOperationCompleted, userState)
    End Sub
    
    Private Sub OnEscribeXMLOperationCompleted(ByVal arg As Object)
        If (Not (Me.escribeXmlCompletedHandlers) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Reads the list once into a local, as in the other completion methods.
            Dim handler As EscribeXmlCompletedEventHandler = Me.escribeXmlCompletedHandlers
            If handler IsNot Nothing Then
                handler.Invoke(Me, New EscribeXmlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/EscribeXMLTemp", RequestNamespace:="http"& _ 
        "://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EscribeXMLTemp(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String) As Boolean
        ' Sends the data set and two names in parameter order and returns the service's Boolean
        ' result.
        Dim results() As Object = Me.Invoke("EscribeXMLTemp", New Object() {DS, Nombre, Temp})
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' This is the non-blocking start of EscribeXMLTemp; finish it with EndEscribeXmlTemp.
    ''' </summary>
    Public Function BeginEscribeXmlTemp(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("EscribeXMLTemp", New Object() {DS, Nombre, Temp}, callback, asyncState)
    End Function
    
    Public Function EndEscribeXmlTemp(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    Public Overloads Sub EscribeXmlTempAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String)
        Me.EscribeXmlTempAsync(DS, Nombre, Temp, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the completion callback on first use, then starts the call.
    ''' </summary>
    Public Overloads Sub EscribeXmlTempAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String, ByVal userState As Object)
        If (Me.EscribeXMLTempOperationCompleted Is Nothing) Then
            Me.EscribeXMLTempOperationCompleted = AddressOf Me.OnEscribeXMLTempOperationCompleted
        End If
        Me.InvokeAsync("EscribeXMLTemp", New Object() {DS, Nombre, Temp}, Me.EscribeXMLTempOperationCompleted, userState)
    End Sub
    
    Private Sub OnEscribeXMLTempOperationCompleted(ByVal arg As Object)
        If (Not (Me.escribeXmlTempCompletedHandlers) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Reads the handler list once, so a concurrent Remove cannot affect this call.
            Dim handler As EscribeXmlTempCompletedEventHandler = Me.escribeXmlTempCompletedHandlers
            If handler IsNot Nothing Then
                handler.Invoke(Me, New EscribeXmlTempCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/ExisteRPT", RequestNamespace:="http"& _ 
        "://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ExisteRPT(ByVal Nombre As String) As Boolean
        ' The only argument is the name. Index 0 of the reply holds the Boolean answer.
        Dim results() As Object = Me.Invoke("ExisteRPT", New Object() {Nombre})
        Return CType(results(0),Boolean)
    End Function
    
    Public Function BeginExisteRpt(ByVal Nombre As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("ExisteRPT", New Object() {Nombre}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Needs the IAsyncResult from BeginExisteRpt.
    ''' </summary>
    Public Function EndExisteRpt(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    Public Overloads Sub ExisteRptAsync(ByVal Nombre As String)
        Me.ExisteRptAsync(Nombre, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the completion callback on first use, then starts the call.
    ''' </summary>
    Public Overloads Sub ExisteRptAsync(ByVal Nombre As String, ByVal userState As Object)
        If (Me.ExisteRPTOperationCompleted Is Nothing) Then
            Me.ExisteRPTOperationCompleted = AddressOf Me.OnExisteRPTOperationCompleted
        End If
        Me.InvokeAsync("ExisteRPT", New Object() {Nombre}, Me.ExisteRPTOperationCompleted, userState)
    End Sub
    
    Private Sub OnExisteRPTOperationCompleted(ByVal arg As Object)
        If (Not (Me.existeRptCompletedHandlers) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Reads the handler list once before invoking it.
            Dim handler As ExisteRptCompletedEventHandler = Me.existeRptCompletedHandlers
            If handler IsNot Nothing Then
                handler.Invoke(Me, New ExisteRptCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/BorraXMLTemp", RequestNamespace:="http"& _ 
        "://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function BorraXMLTemp(ByVal Nombre As String, ByVal Temp As String) As Boolean
        ' Sends the two names in parameter order and returns the Boolean result.
        Dim results() As Object = Me.Invoke("BorraXMLTemp", New Object() {Nombre, Temp})
        Return CType(results(0),Boolean)
    End Function
    
    Public Function BeginBorraXmlTemp(ByVal Nombre As String, ByVal Temp As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("BorraXMLTemp", New Object() {Nombre, Temp}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Needs the IAsyncResult from BeginBorraXmlTemp; any error is rethrown here.
    ''' </summary>
    Public Function EndBorraXmlTemp(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    Public Overloads Sub BorraXmlTempAsync(ByVal Nombre As String, ByVal Temp As String)
        Me.BorraXmlTempAsync(Nombre, Temp, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the completion callback on first use, then starts the call.
    ''' </summary>
    Public Overloads Sub BorraXmlTempAsync(ByVal Nombre As String, ByVal Temp As String, ByVal userState As Object)
        If (Me.BorraXMLTempOperationCompleted Is Nothing) Then
            Me.BorraXMLTempOperationCompleted = AddressOf Me.OnBorraXMLTempOperationCompleted
        End If
        Me.InvokeAsync("BorraXMLTemp", New Object() {Nombre, Temp}, Me.BorraXMLTempOperationCompleted, userState)
    End Sub
    
    Private Sub OnBorraXMLTempOperationCompleted(ByVal arg As Object)
        If (Not (Me.borraXmlTempCompletedHandlers) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Reads the handler list once before invoking it.
            Dim handler As BorraXmlTempCompletedEventHandler = Me.borraXmlTempCompletedHandlers
            If handler IsNot Nothing Then
                handler.Invoke(Me, New BorraXmlTempCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' This is the only operation with a String result; all the others return Boolean.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/GetTemp", RequestNamespace:="http"& _ 
        "://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetTemp(ByVal Nombre As String) As String
        Dim results() As Object = Me.Invoke("GetTemp", New Object() {Nombre})
        ' If the reply element is Nothing, the cast gives Nothing instead of throwing, so callers
        ' must handle a Nothing result.
        Return CType(results(0),String)
    End Function
    
    Public Function BeginGetTemp(ByVal Nombre As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetTemp", New Object() {Nombre}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Uses the same cast as GetTemp, so a Nothing reply value is returned as Nothing.
    ''' </summary>
    Public Function EndGetTemp(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    Public Overloads Sub GetTempAsync(ByVal Nombre As String)
        Me.GetTempAsync(Nombre, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the completion callback on first use, then starts the call.
    ''' </summary>
    Public Overloads Sub GetTempAsync(ByVal Nombre As String, ByVal userState As Object)
        If (Me.GetTempOperationCompleted Is Nothing) Then
            Me.GetTempOperationCompleted = AddressOf Me.OnGetTempOperationCompleted
        End If
        Me.InvokeAsync("GetTemp", New Object() {Nombre}, Me.GetTempOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetTempOperationCompleted(ByVal arg As Object)
        If (Not (Me.getTempCompletedHandlers) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            Dim handler As GetTempCompletedEventHandler = Me.getTempCompletedHandlers
            If handler IsNot Nothing Then
                ' Wraps the reply in StringCompletedEventArgs, which matches GetTemp's String
                ' result instead of the Boolean wrappers used elsewhere.
                handler.Invoke(Me, New StringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Asks the base class to cancel the pending Async call that was started with this same
    ''' userState object. Calls started through the overloads without userState carry Nothing, so a
    ''' specific one of them cannot be picked out.
    ''' </summary>
    Public Sub CancelOperation(ByVal userState As Object)
        Me.CancelAsync(userState)
    End Sub
    
    ''' <summary>
    ''' A URL counts as local only when its host is localhost, in any letter case, and its port is
    ''' 1024 or above.
    ''' </summary>
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        ' Nothing counts as not local, so no Uri is built.
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            Return false
        End If
        ' A string that is not an absolute URI makes the Uri constructor throw, and the error
        ' reaches the constructor or SetServiceUrl.
        Dim wsUri As System.Uri = New System.Uri(url)
        ' A URL with no port takes its scheme's default, 80 for http or 443 for https, so it fails
        ' the check. A numeric loopback host also fails, because only the name localhost matches.
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class
