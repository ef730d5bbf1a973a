' Stand-in for the XML-writing report service (ASMX "ServicioEscribeXML", namespace
' http://tempuri.org/WS_EscribeXML/Service1) that App's EscribeXmlService calls. It is a small HTTP
' listener on 127.0.0.1 that reads each SOAP 1.1 request, does the operation's work in its own
' folder and answers with the SOAP response the client reads:
'   EscribeXML(DS, Nombre)                          writes DS as XML (with its schema) to Nombre
'   EscribeXMLTemp(DS, Nombre, Temp)                writes DS the same way under the temporary name Temp
'   JuntaTrozosXML(Nombre, NombreOriginal, NombreArchTemp)
'                                                   joins NombreOriginal (if there) and the piece in
'                                                   NombreArchTemp into Nombre; False if there is no piece
'   ExisteRPT(Nombre)                               whether the file Nombre exists
'   BorraXMLTemp(Nombre, Temp)                      deletes Temp; False if it was not there
'   GetTemp(Nombre)                                 a new temporary name for Nombre
' Start: mono EscribeXmlService.exe [port] [folder]   (defaults 8731 and ./reportes)
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization

Public Class ServicioEscribeXML
    Inherits ServicioSoap
    Public Const NS As String = "http://tempuri.org/WS_EscribeXML/Service1"
    Private ReadOnly carpeta As String

    Public Sub New(ByVal port As Integer, ByVal folder As String)
        MyBase.New(port, NS)
        carpeta = Path.GetFullPath(folder)
        Directory.CreateDirectory(carpeta)
    End Sub

    Protected Overrides Function Ejecuta(ByVal op As XmlElement) As Object
        Dim p = Function(name As String) If(op(name, NS) Is Nothing, Nothing, op(name, NS).InnerText)
        Select Case op.LocalName
            Case "EscribeXML"
                LeeDataSet(op("DS", NS)).WriteXml(Ruta(p("Nombre")), XmlWriteMode.WriteSchema)
                Return True
            Case "EscribeXMLTemp"
                LeeDataSet(op("DS", NS)).WriteXml(Ruta(p("Temp")), XmlWriteMode.WriteSchema)
                Return True
            Case "JuntaTrozosXML"
                Dim temp = Ruta(p("NombreArchTemp"))
                If Not File.Exists(temp) Then Return False
                Dim ds = LeeArchivo(Ruta(p("NombreOriginal")))
                ds.Merge(LeeArchivo(temp))
                ds.WriteXml(Ruta(p("Nombre")), XmlWriteMode.WriteSchema)
                Return True
            Case "ExisteRPT"
                Return File.Exists(Ruta(p("Nombre")))
            Case "BorraXMLTemp"
                Dim temp = Ruta(p("Temp"))
                If Not File.Exists(temp) Then Return False
                File.Delete(temp)
                Return True
            Case "GetTemp"
                Return Path.GetFileNameWithoutExtension(p("Nombre")) & "_" & Guid.NewGuid().ToString("N") & ".tmp"
        End Select
        Throw New InvalidOperationException("Operación desconocida: " & op.LocalName)
    End Function

    Private Function Ruta(ByVal nombre As String) As String
        Return Path.Combine(carpeta, nombre)
    End Function

    ' The DataSet travels as the client's XmlSerializer writes it: its schema, then a diffgram.
    Private Shared Function LeeDataSet(ByVal nodo As XmlElement) As DataSet
        Dim ds As New DataSet()
        Dim reader As New XmlNodeReader(nodo)
        reader.MoveToContent()
        CType(ds, IXmlSerializable).ReadXml(reader)
        Return ds
    End Function

    Private Shared Function LeeArchivo(ByVal archivo As String) As DataSet
        Dim ds As New DataSet()
        If File.Exists(archivo) Then ds.ReadXml(archivo)
        Return ds
    End Function
End Class

Module Program
    Sub Main(ByVal args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 8731)
        Dim folder = If(args.Length > 1, args(1), "reportes")
        Dim servicio As New ServicioEscribeXML(port, folder)
        servicio.Start()
        Console.WriteLine("ServicioEscribeXML: http://127.0.0.1:" & port & "/, carpeta " & Path.GetFullPath(folder))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
