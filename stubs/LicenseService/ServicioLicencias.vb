' Stand-in for the licence service (ASMX, namespace http://tempuri.org/) that Chk_Net's
' LicenseService2012.Service calls. A licence server is not rebuilt: this HTTP listener on
' 127.0.0.1 answers every request, whatever operation, serial, header or date it carries, with a
' SOAP 1.1 fault saying that the licence is not valid. It has no positive answer at all.
' Start: mono LicenseService.exe   (port from its setting Puerto in LicenseService.exe.config)
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class ServicioLicencias
    Public Const Rechazo As String = "La licencia no es válida."
    Private ReadOnly listener As New HttpListener()

    Public Sub New(ByVal port As Integer)
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        Dim hilo As New Thread(AddressOf Escucha) With {.IsBackground = True}
        hilo.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Escucha()
        Do While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Exit Do ' the listener was closed
            End Try
            Rechaza(ctx)
        Loop
    End Sub

    Private Shared Sub Rechaza(ByVal ctx As HttpListenerContext)
        Using lector As New StreamReader(ctx.Request.InputStream)
            lector.ReadToEnd()
        End Using
        Dim fault = "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault>" &
            "<faultcode>soap:Server</faultcode><faultstring>" & Rechazo & "</faultstring><detail />" &
            "</soap:Fault></soap:Body></soap:Envelope>"
        Dim bytes = New UTF8Encoding(False).GetBytes(fault)
        ctx.Response.StatusCode = 500
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub
End Class

Module Program
    Sub Main()
        Dim port = CInt(ConfigurationManager.AppSettings("Puerto"))
        Dim servicio As New ServicioLicencias(port)
        servicio.Start()
        Console.WriteLine("ServicioLicencias: http://127.0.0.1:" & port & "/ (rechaza toda licencia)")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
