' Stand-in for the statistics service (WCF, wsHttpBinding without security, contract IService,
' namespace http://tempuri.org/) that CoreFoundation's Services.CLS_StatisticalService calls. It is
' a small HTTP listener on 127.0.0.1 that reads each SOAP 1.2 request and answers as the client's
' DataContractSerializer reads it (the client needs no WS-Addressing headers in the answer). What it
' receives is kept in memory while it runs:
'   SaveStatistics(datos)             stores the text under the next Id; answers those Ids
'   SubmitCheck(check)                stores the product check under the next Id; answers the Id
'   GetLastProductVerification(product_name, hash)
'                                     the verification date of the last check stored for that
'                                     product and hash, or the least date when there is none
' User name and password are not checked: the binding sends none.
' Start: mono StatisticalService.exe   (port from StatisticalService.exe.config)
Imports System.Configuration
Imports System.Threading
Imports System.Xml

Public Class ServicioEstadisticas
    Inherits ServicioSoap
    Private Const NS As String = "http://tempuri.org/"
    Private Const DC As String = "http://schemas.datacontract.org/2004/07/StatisticalServiceCore.EntityObjects"
    Private Const ARRAYS As String = "http://schemas.microsoft.com/2003/10/Serialization/Arrays"
    Private Shared ReadOnly Campos As String() = {"FechaVerificacion", "Hash", "LicenciaMinetra", "LicenciaProducto", "Producto", "Referencia"}
    Private ReadOnly estadisticas As New List(Of String)()
    Private ReadOnly verificaciones As New List(Of Dictionary(Of String, String))()

    Public Sub New(ByVal port As Integer)
        MyBase.New(port, NS)
    End Sub

    ''' <summary>A list of Ids as an array of int, else as text.</summary>
    Protected Overrides Sub EscribeResultado(ByVal w As XmlWriter, ByVal result As Object)
        If TypeOf result Is List(Of Integer) Then
            For Each id In CType(result, List(Of Integer))
                w.WriteElementString("int", ARRAYS, CStr(id))
            Next
        Else
            MyBase.EscribeResultado(w, result)
        End If
    End Sub

    Protected Overrides Function Ejecuta(ByVal op As XmlElement) As Object
        Dim p = Function(name As String) If(op(name, NS) Is Nothing, Nothing, op(name, NS).InnerText)
        Select Case op.LocalName
            Case "SaveStatistics"
                estadisticas.Add(p("datos"))
                Return New List(Of Integer) From {estadisticas.Count}
            Case "SubmitCheck"
                verificaciones.Add(Campos.ToDictionary(Function(c) c, Function(c) op("check", NS)(c, DC)?.InnerText))
                Return verificaciones.Count
            Case "GetLastProductVerification"
                Dim ultima = verificaciones.FindLast(Function(v) v("Producto") = p("product_name") AndAlso v("Hash") = p("hash"))
                Return If(ultima Is Nothing, XmlConvert.ToString(Date.MinValue, XmlDateTimeSerializationMode.Unspecified), ultima("FechaVerificacion"))
        End Select
        Throw New InvalidOperationException("Operación desconocida: " & op.LocalName)
    End Function
End Class

Module Program
    Sub Main()
        Dim port = CInt(ConfigurationManager.AppSettings("Puerto"))
        Dim servicio As New ServicioEstadisticas(port)
        servicio.Start()
        Console.WriteLine("ServicioEstadisticas: http://127.0.0.1:" & port & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
