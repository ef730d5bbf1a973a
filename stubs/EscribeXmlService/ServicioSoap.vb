' Shared by the SOAP stand-ins (stubs/EscribeXmlService, stubs/Guardata, stubs/LicenseService,
' stubs/StatisticalService): an HTTP listener on 127.0.0.1 that reads each SOAP 1.1 or 1.2 request, one
' at a time, hands the operation's element to Ejecuta and answers in the request's SOAP version with
' <operation>Response/<operation>Result, or with a SOAP fault (as SOAP 1.1 writes it) that carries the
' message of the exception Ejecuta throws. Guardata, LicenseService and StatisticalService link this file.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public MustInherit Class ServicioSoap
    Protected Const SOAP As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const SOAP12 As String = "http://www.w3.org/2003/05/soap-envelope"
    Private ReadOnly listener As New HttpListener()
    Private ReadOnly espacio As String

    Protected Sub New(ByVal port As Integer, ByVal ns As String)
        espacio = ns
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

    ''' <summary>The operation's answer; an exception becomes the SOAP fault.</summary>
    Protected MustOverride Function Ejecuta(ByVal op As XmlElement) As Object

    ''' <summary>Writes the answer inside its Result element: a Boolean as XML writes it, else as text.</summary>
    Protected Overridable Sub EscribeResultado(ByVal w As XmlWriter, ByVal result As Object)
        w.WriteString(If(TypeOf result Is Boolean, XmlConvert.ToString(CBool(result)), CStr(result)))
    End Sub

    Private Sub Escucha()
        Do While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Exit Do ' the listener was closed
            End Try
            Atiende(ctx)
        Loop
    End Sub

    Private Sub Atiende(ByVal ctx As HttpListenerContext)
        Dim envelope As String = SOAP
        Dim op As XmlElement = Nothing
        Dim result As Object = Nothing
        Dim fault As Exception = Nothing
        Try
            Dim doc As New XmlDocument()
            doc.Load(ctx.Request.InputStream)
            envelope = doc.DocumentElement.NamespaceURI
            op = CType(doc.DocumentElement("Body", envelope).FirstChild, XmlElement)
            result = Ejecuta(op)
        Catch ex As Exception
            fault = ex
        End Try
        Dim ms As New MemoryStream()
        Using w = XmlWriter.Create(ms, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartElement("soap", "Envelope", envelope)
            w.WriteStartElement("soap", "Body", envelope)
            If fault Is Nothing Then
                w.WriteStartElement(op.LocalName & "Response", espacio)
                w.WriteStartElement(op.LocalName & "Result", espacio)
                EscribeResultado(w, result)
                w.WriteEndElement()
                w.WriteEndElement()
            Else
                ' Without <detail/>, the client under Mono raises SoapHeaderException, not SoapException.
                w.WriteStartElement("soap", "Fault", envelope)
                w.WriteElementString("faultcode", "soap:Server")
                w.WriteElementString("faultstring", fault.Message)
                w.WriteElementString("detail", "")
                w.WriteEndElement()
            End If
        End Using
        ctx.Response.StatusCode = If(fault Is Nothing, 200, 500)
        ctx.Response.ContentType = If(envelope = SOAP12, "application/soap+xml; charset=utf-8", "text/xml; charset=utf-8")
        ctx.Response.OutputStream.Write(ms.ToArray(), 0, CInt(ms.Length))
        ctx.Response.Close()
    End Sub
End Class
