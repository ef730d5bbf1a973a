Imports System.Threading
Imports System.Web.Services.Protocols
Imports LicenseStandIn
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.LicenseService2012

' The licence client, over HTTP to the licence stand-in at the address of Chk_Net's setting.
Public Class LicenseServiceTests
    Implements IDisposable

    Private ReadOnly client As New Service()
    ''' <summary>
    ''' The server listens on the port taken from the client's configured Url, so the client reaches
    ''' it without any change to its address.
    ''' </summary>
    Private ReadOnly servicio As New ServicioLicencias(New Uri(client.Url).Port)

    Public Sub New()
        servicio.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        client.Dispose()
        servicio.Stop()
    End Sub

    <Fact>
    Public Sub VerifyLicenseExpirationIsRefused()
        ' A refusal from the service reaches the synchronous caller as a SoapException whose
        ' message contains the service's rejection text.
        Dim ex = Assert.Throws(Of SoapException)(Function() client.VerifyLicenseExpiration("ABCD-1234"))
        Assert.Contains(ServicioLicencias.Rechazo, ex.Message)
    End Sub

    <Fact>
    Public Sub TheAsyncCallHandsTheRefusalToTheCompletedHandler()
        Dim done As New ManualResetEventSlim()
        Dim args As VerifyLicenseExpirationCompletedEventArgs = Nothing
        AddHandler client.VerifyLicenseExpirationCompleted, Sub(sender, e)
                                                                 args = e
                                                                 done.Set()
                                                             End Sub
        client.VerifyLicenseExpirationAsync("ABCD-1234")
        Assert.True(done.Wait(10000))
        ' On the asynchronous path the SoapException is not thrown but handed over in args.Error.
        Assert.IsType(Of SoapException)(args.Error)
        ' Because Error is set, reading Result throws a TargetInvocationException. This is how
        ' AsyncCompletedEventArgs behaves.
        Assert.Throws(Of Reflection.TargetInvocationException)(Function() args.Result)
    End Sub

End Class
