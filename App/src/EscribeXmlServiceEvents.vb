' Completed-event delegates and their event arguments for the asynchronous calls of EscribeXmlService,
' in the form of web-reference code. Each delegate takes the arguments that its On...OperationCompleted hands.

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub JuntaTrozosXmlCompletedEventHandler(ByVal sender As Object, ByVal e As BoolCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub EscribeXmlCompletedEventHandler(ByVal sender As Object, ByVal e As EscribeXmlCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub EscribeXmlTempCompletedEventHandler(ByVal sender As Object, ByVal e As EscribeXmlTempCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub ExisteRptCompletedEventHandler(ByVal sender As Object, ByVal e As ExisteRptCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub BorraXmlTempCompletedEventHandler(ByVal sender As Object, ByVal e As BorraXmlTempCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub GetTempCompletedEventHandler(ByVal sender As Object, ByVal e As StringCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class BoolCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Holds the values the completed call returned. Result reads only element 0.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' This is Friend, so only code in the same assembly builds these arguments. The base class
    ''' keeps the error, the cancel flag and the caller's user state.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Boolean
        Get
            ' This throws InvalidOperationException if the call was cancelled, or
            ' TargetInvocationException wrapping the error if it failed. A handler must check
            ' Error and Cancelled before reading Result.
            Me.RaiseExceptionIfNecessary
            ' An empty array throws IndexOutOfRangeException. A Nothing element converts to False,
            ' so a missing value and a False reply look the same here.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class EscribeXmlCompletedEventArgs
    Inherits BoolCompletedEventArgs
    
    ''' <summary>
    ''' No members are added. The type exists so EscribeXmlCompletedEventHandler gets its own
    ''' argument type while reusing the Boolean Result above.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(results, exception, cancelled, userState)
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class EscribeXmlTempCompletedEventArgs
    Inherits BoolCompletedEventArgs
    
    ''' <summary>
    ''' This passes everything straight to BoolCompletedEventArgs. Result therefore has the same
    ''' checks and the same False-for-Nothing conversion.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(results, exception, cancelled, userState)
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ExisteRptCompletedEventArgs
    Inherits BoolCompletedEventArgs
    
    ''' <summary>
    ''' This is the argument type for ExisteRptCompletedEventHandler. Reading Result after a failed
    ''' call throws instead of returning False.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(results, exception, cancelled, userState)
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class BorraXmlTempCompletedEventArgs
    Inherits BoolCompletedEventArgs
    
    ''' <summary>
    ''' This is the argument type for BorraXmlTempCompletedEventHandler. It shares the first-element
    ''' Boolean read of the base class.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(results, exception, cancelled, userState)
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class StringCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' This is the same storage as in BoolCompletedEventArgs. Only element 0 is ever read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' This is the same guard as the Boolean Result, so a cancelled or failed call throws
            ' here instead of returning a string.
            Me.RaiseExceptionIfNecessary
            ' A Nothing element comes back as Nothing, not an empty string. Callers must allow for
            ' it before using the text.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class
