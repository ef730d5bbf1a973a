Imports LORVAVEX.MINETRA.CoreFoundation.Services
Imports LORVAVEX.MINETRA.CoreFoundation.StatisticalService

' Statistics and product verification (Services.CLS_StatisticalService, WCF) through the
' statistics service's stand-in, on the address from EVRERA's CLS_SupportServiceModel.
Public Class StatisticalServiceTests
    Implements IDisposable

    ''' <summary>
    ''' Mono's WCF client leaves the transaction of its TransactionScope ambient on the test's thread;
    ''' the next test there would open its connections enlisted in it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        System.Transactions.Transaction.Current = Nothing
    End Sub

    <Fact>
    Public Sub SavesStatisticsAndGivesTheLastCheckOfAProduct()
        Dim servicio As New StatisticalStandIn.ServicioEstadisticas(New LORVAVEX.EVRERA.BusinessLayer.CLS_SupportServiceModel(CLS_StatisticalService.contract_name).EndpointAddress_.Uri.Port)
        servicio.Start()
        Try
            Dim service As New CLS_StatisticalService("soporte", "clave")
            Dim hash As String = Guid.NewGuid().ToString("N")
            Assert.Single(service.SaveStatistics("<Estadisticas><Forma>frmChkNet</Forma></Estadisticas>"))
            Dim primera As New Date(2026, 1, 2, 3, 4, 5)
            Assert.True(service.SubmitCheck(New CLS_ProductCheck_Info With {.Producto = "xBook", .Hash = hash, .LicenciaMinetra = "L1", .LicenciaProducto = "P1", .FechaVerificacion = primera}) > 0)
            service.SubmitCheck(New CLS_ProductCheck_Info With {.Producto = "xBook", .Hash = hash, .FechaVerificacion = primera.AddDays(3)})
            service.SubmitCheck(New CLS_ProductCheck_Info With {.Producto = "Welravia", .Hash = hash, .FechaVerificacion = primera.AddDays(9)})
            Assert.Equal(primera.AddDays(3), service.GetLastProductVerification("xBook", hash))
        Finally
            servicio.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub WithoutTheServiceEachCallAsksToCallSupport()
        Dim service As New CLS_StatisticalService("soporte", "clave")
        Assert.StartsWith("Error al guardar las estadisticas.", Assert.Throws(Of Exception)(Function() service.SaveStatistics("x")).Message)
        Assert.StartsWith("Error al consultar la última verificación del producto.", Assert.Throws(Of Exception)(Function() service.GetLastProductVerification("xBook", "h")).Message)
    End Sub

End Class
