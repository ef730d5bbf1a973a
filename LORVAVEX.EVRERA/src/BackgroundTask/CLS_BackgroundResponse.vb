' Wraps one response info so it can be passed as the GralCallBack event argument.
Namespace BackgroundTask
Public Class CLS_BackgroundResponse

    Public ReadOnly Property Response As CLS_BackgroundResponseInfo

    Public Sub New(ByVal _Response As CLS_BackgroundResponseInfo)
        Response = _Response
    End Sub

End Class
End Namespace
