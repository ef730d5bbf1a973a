Imports System.Threading
Imports LORVAVEX.EVRERA.BackgroundTask

' Background tasks.
Public Class CLS_BackgroundCallBackTests

    <Fact>
    Public Sub RunMethodRunsTheThreadAndFireEventReachesTheSubscriber()
        ' The string given here reaches subscribers as the event sender.
        Dim task As New CLS_BackgroundCallBack("owner")
        Dim received As CLS_BackgroundResponse = Nothing
        Dim sender As Object = Nothing
        ' The handler runs on the worker thread, so the test waits on this event instead of
        ' checking right away.
        Dim done As New ManualResetEventSlim(False)
        AddHandler task.GralCallBack, Sub(s, e)
                                          sender = s
                                          received = e
                                          done.Set()
                                      End Sub
        task.RunMethod(New Thread(Sub() task.FireEvent(New CLS_BackgroundResponseInfo With {.IntValue = 42})))

        ' The 5-second limit makes a missing event fail the test instead of hanging it.
        Assert.True(done.Wait(5000))
        Assert.Equal("owner", sender)
        Assert.Equal(42, received.Response.IntValue)
    End Sub

    <Fact>
    Public Sub CancelTaskSetsTheFlagThatTheRunningCodePolls()
        Dim task As New CLS_BackgroundCallBack
        Dim stopped As New ManualResetEventSlim(False)
        task.RunMethod(New Thread(Sub()
                                      ' Cancellation is cooperative: the running code must poll
                                      ' CancellationPending itself.
                                      While Not task.CancellationPending
                                          Thread.Sleep(5)
                                      End While
                                      stopped.Set()
                                  End Sub))
        ' Waiting 100 ms first shows the loop keeps running until CancelTask is called.
        Assert.False(stopped.Wait(100))
        task.CancelTask()
        Assert.True(stopped.Wait(5000))
    End Sub

End Class
