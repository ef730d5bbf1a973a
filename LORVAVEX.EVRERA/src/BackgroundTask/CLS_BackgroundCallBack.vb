' Runs a caller-supplied thread in the background and lets that thread report progress or results
' back to the thread that created this object. The worker calls FireEvent with a response info,
' which is posted through the captured synchronization context and raised there as GralCallBack;
' CancelTask only sets a flag that the worker must poll itself.
Imports System.Threading
Imports System.ComponentModel

Namespace BackgroundTask
Public Class CLS_BackgroundCallBack

    Private m_CancellationPending As Boolean
    ''' <summary>
    ''' This is captured when the instance is built, so create the instance on the thread that
    ''' should receive GralCallBack.
    ''' </summary>
    Public ReadOnly SyncContext As SynchronizationContext = AsyncOperationManager.SynchronizationContext

    Public Event GralCallBack As EventHandler(Of CLS_BackgroundResponse)

    Public Sub New()
    End Sub

    Public Sub New(ByVal _obj As Object)
        obj = _obj
    End Sub

    Public Property obj As Object

    Public Property ThreadToRun As Threading.Thread

    Public ReadOnly Property CancellationPending As Boolean
        Get
            Return m_CancellationPending
        End Get
    End Property

    Private Sub RaiseCallBack(ByVal response As CLS_BackgroundResponse)
        ' The sender is obj when it is set, otherwise this instance.
        RaiseEvent GralCallBack(If(obj, Me), response)
    End Sub

    Public Sub RunMethod()
        m_CancellationPending = False

        If ThreadToRun IsNot Nothing Then
            ThreadToRun.IsBackground = True
            ThreadToRun.Start()
        End If
    End Sub

    Public Sub RunMethod(ByVal _ThreadToRun As Threading.Thread)
        ThreadToRun = _ThreadToRun
        RunMethod()
    End Sub

    Public Sub FireEvent(ByVal ResponseInfo As CLS_BackgroundResponseInfo)
        SyncContext.Post(Sub()
                             RaiseCallBack(New CLS_BackgroundResponse(ResponseInfo))
                         End Sub, Nothing)
    End Sub

    Public Sub CancelTask()
        m_CancellationPending = True
    End Sub

    Public Sub Abort()
        ThreadToRun.Abort()
    End Sub

End Class
End Namespace
