' Stand-in for the licence service (ASMX, namespace http://tempuri.org/) that Chk_Net's
' LicenseService2012.Service calls. A licence server is not rebuilt: this HTTP listener on
' 127.0.0.1 answers every request, whatever operation, serial, header or date it carries, with a
' SOAP 1.1 fault saying that the licence is not valid. It has no positive answer at all.
' Start: mono LicenseService.exe   (port from its setting Puerto in LicenseService.exe.config)
Imports System.Configuration
Imports System.Threading
Imports System.Xml

Public Class ServicioLicencias
    Inherits ServicioSoap
    Public Const Rechazo As String = "La licencia no es válida."

    Public Sub New(ByVal port As Integer)
        MyBase.New(port, "http://tempuri.org/")
    End Sub

    Protected Overrides Function Ejecuta(ByVal op As XmlElement) As Object
        Throw New InvalidOperationException(Rechazo)
    End Function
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
