Imports System.Data
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports EscribeXmlStandIn

' The XML report service client, through the stand-in over HTTP on 127.0.0.1.
Public Class EscribeXmlServiceTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder, named by a fresh GUID under the temp path, so its
    ''' report files are kept apart from those of other runs; the service writes there and Dispose
    ''' deletes the folder.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly servicio As ServicioEscribeXML
    Private ReadOnly client As New EscribeXmlService()

    Public Sub New()
        ' Binding to port 0 lets the system pick a free loopback port. The listener is then
        ' stopped so the service can bind that same port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        servicio = New ServicioEscribeXML(port, folder)
        servicio.Start()
        ' Because the client is pointed here after the service starts, every call in these tests
        ' goes to the local server rather than to the configured endpoint.
        client.SetServiceUrl("http://127.0.0.1:" & port & "/WS_EscribeXML/Service1.asmx")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        servicio.Stop()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Builds a DataSet named Reporte with a single Cliente table that has one Nombre column,
    ''' adding one row per name; with no names the table has no rows.
    ''' </summary>
    Private Shared Function Reporte(ParamArray nombres As String()) As DataSet
        Dim ds As New DataSet("Reporte")
        ds.Tables.Add("Cliente").Columns.Add("Nombre")
        For Each nombre In nombres
            ds.Tables(0).Rows.Add(nombre)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Reads a written report back from the service folder and returns the Nombre values in row
    ''' order, so each assertion checks what actually reached disk.
    ''' </summary>
    Private Function Nombres(ByVal archivo As String) As String()
        Dim ds As New DataSet()
        ds.ReadXml(Path.Combine(folder, archivo))
        Return ds.Tables("Cliente").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Nombre"))).ToArray()
    End Function

    <Fact>
    Public Sub WritesJoinsChecksAndDeletesReportFiles()
        Assert.False(client.ExisteRPT("ventas.xml"))
        Assert.True(client.EscribeXML(Reporte("Ana", "Luis"), "ventas.xml"))
        Assert.True(client.ExisteRPT("ventas.xml"))
        Assert.Equal({"Ana", "Luis"}, Nombres("ventas.xml"))

        ' The name GetTemp returns is the key for the temp piece: the same value goes to
        ' EscribeXMLTemp, JuntaTrozosXML and BorraXMLTemp.
        Dim temp = client.GetTemp("ventas.xml")
        Assert.False(String.IsNullOrEmpty(temp))
        Assert.True(client.EscribeXMLTemp(Reporte("Eva"), "ventas.xml", temp))
        Assert.True(client.JuntaTrozosXML("total.xml", "ventas.xml", temp))
        ' The join puts the temp piece's rows after those of ventas.xml, which gives Ana, Luis,
        ' Eva.
        Assert.Equal({"Ana", "Luis", "Eva"}, Nombres("total.xml"))

        Assert.True(client.BorraXMLTemp("ventas.xml", temp))
        Assert.False(File.Exists(Path.Combine(folder, temp)))
    End Sub

    <Fact>
    Public Sub AsyncCallHandsTheResultToTheCompletedHandler()
        Dim done As New ManualResetEventSlim()
        Dim result As Boolean
        client.AddEscribeXmlCompleted(Sub(sender, e)
                                          result = e.Result
                                          done.Set()
                                      End Sub)
        client.EscribeXmlAsync(Reporte("Ana"), "async.xml")
        ' The handler runs on another thread. The 10-second wait makes the test fail, rather than
        ' hang, if the completed event never fires.
        Assert.True(done.Wait(10000))
        Assert.True(result)
        Assert.Equal({"Ana"}, Nombres("async.xml"))
    End Sub

    <Fact>
    Public Sub MovingFromALocalToARemoteUrlDropsDefaultCredentialsUnlessChosen()
        Dim settings = Global.My.MySettings.GetInstance()
        Dim original = settings.ReportesX_WSxml_ServicioEscribeXML
        ' The setting holds the localhost URL only while the two clients are built. It is then
        ' restored, so later clients get the original endpoint.
        settings("ReportesX_WSxml_ServicioEscribeXML") = "http://localhost:8731/WS_EscribeXML/Service1.asmx"
        Dim following As New EscribeXmlService(), chosen As New EscribeXmlService()
        settings("ReportesX_WSxml_ServicioEscribeXML") = original
        ' A client built against a localhost URL starts with default credentials on.
        Assert.True(following.GetUseDefaultCredentials())
        chosen.SetUseDefaultCredentials(True)
        following.SetServiceUrl("http://192.0.2.10/WS_EscribeXML/Service1.asmx")
        chosen.SetServiceUrl("http://192.0.2.10/WS_EscribeXML/Service1.asmx")
        ' Moving to a remote address turns default credentials off for the client that never set
        ' them. The client with an explicit SetUseDefaultCredentials(True) keeps them.
        Assert.False(following.GetUseDefaultCredentials())
        Assert.True(chosen.GetUseDefaultCredentials())
    End Sub

End Class
