Option Strict Off
Option Explicit On

Imports System.ServiceModel

Namespace WSConsultaCiudadano

    ''' <summary>
    ''' Contrato del servicio de consulta de ciudadanos del registro civil (SOAP 1.1, mensajes
    ''' con XmlSerializer en el espacio de nombres del registro, como su tipo ciudadano).
    ''' </summary>
    <ServiceContract([Namespace]:="http://www.registrocivil.gob.ec", ConfigurationName:="WSConsultaCiudadano.ConsultaCiudadano")>
    Public Interface ConsultaCiudadano

        <OperationContract(Action:="http://www.registrocivil.gob.ec/BusquedaPorNui", ReplyAction:="*"),
         XmlSerializerFormat()>
        Function BusquedaPorNui(ByVal FechaDesde As String, ByVal FechaHasta As String, ByVal Tipo As String, ByVal Codigo As String, ByVal NUI As String) As ciudadano
    End Interface

    ''' <summary>
    ''' Cliente del servicio de consulta de ciudadanos. La dirección es la configuración de xBook
    ''' WSConsultaCiudadano_ConsultaCiudadano (My Project/Settings.Designer.vb).
    ''' </summary>
    Public Class ConsultaCiudadanoClient
        Inherits ClientBase(Of ConsultaCiudadano)
        Implements ConsultaCiudadano

        Public Sub New()
            MyBase.New(New BasicHttpBinding(), New EndpointAddress(My.MySettings.Default.WSConsultaCiudadano_ConsultaCiudadano))
        End Sub

        ''' <summary>Los datos del ciudadano con ese NUI (número de identificación).</summary>
        Public Function BusquedaPorNui(ByVal FechaDesde As String, ByVal FechaHasta As String, ByVal Tipo As String, ByVal Codigo As String, ByVal NUI As String) As ciudadano Implements ConsultaCiudadano.BusquedaPorNui
            Return MyBase.Channel.BusquedaPorNui(FechaDesde, FechaHasta, Tipo, Codigo, NUI)
        End Function
    End Class

End Namespace
