' Stand-in for the citizen registry's lookup service (SOAP 1.1, namespace
' http://www.registrocivil.gob.ec) that xBook's WSConsultaCiudadano.ConsultaCiudadanoClient calls.
' It is a small HTTP listener on 127.0.0.1 that answers from the records it was given, an XML file
' whose root holds one <ciudadano> element per citizen, its fields as child elements named as the
' registry's (NUI, Nombre, FechaNacimiento, Sexo, ...):
'   BusquedaPorNui(..., NUI)   the record with that NUI, CodigoError "ok"; when there is none, only
'                              the NUI, CodigoError "error" and the message in Error
' The other four arguments are not checked.
' Start: mono ConsultaCiudadano.exe registros.xml   (port from ConsultaCiudadano.exe.config)
Imports System.Configuration
Imports System.Threading
Imports System.Xml

Public Class ServicioConsultaCiudadano
    Inherits ServicioSoap
    Private Const NS As String = "http://www.registrocivil.gob.ec"
    Private ReadOnly registros As New XmlDocument()

    Public Sub New(ByVal port As Integer, ByVal archivoRegistros As String)
        MyBase.New(port, NS)
        registros.Load(archivoRegistros)
    End Sub

    ''' <summary>The citizen's fields, unqualified, in the order of their names (the registry's type lists them so).</summary>
    Protected Overrides Sub EscribeResultado(ByVal w As XmlWriter, ByVal result As Object)
        For Each campo In CType(result, SortedDictionary(Of String, String))
            w.WriteElementString(campo.Key, "", campo.Value)
        Next
    End Sub

    Protected Overrides Function Ejecuta(ByVal op As XmlElement) As Object
        If op.LocalName <> "BusquedaPorNui" Then Throw New InvalidOperationException("Operación desconocida: " & op.LocalName)
        Dim nui As String = op("NUI", NS).InnerText
        Dim campos As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        For Each registro As XmlElement In registros.DocumentElement.SelectNodes("ciudadano")
            If registro("NUI")?.InnerText = nui Then
                For Each campo As XmlElement In registro.ChildNodes.OfType(Of XmlElement)()
                    campos(campo.LocalName) = campo.InnerText
                Next
                campos("CodigoError") = "ok"
                Return campos
            End If
        Next
        campos("NUI") = nui
        campos("CodigoError") = "error"
        campos("Error") = "No existe un ciudadano con el NUI " & nui & "."
        Return campos
    End Function
End Class

Module Program
    Sub Main(ByVal args As String())
        Dim port = CInt(ConfigurationManager.AppSettings("Puerto"))
        Dim servicio As New ServicioConsultaCiudadano(port, args(0))
        servicio.Start()
        Console.WriteLine("ServicioConsultaCiudadano: http://127.0.0.1:" & port & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
