Imports System.ServiceModel

Namespace BusinessLayer
''' <summary>
''' Enlace y dirección de un servicio de soporte, tomados de la configuración del proyecto: el modo
''' de seguridad del WSHttpBinding es SupportServiceSecurity, y la dirección es SupportServiceUrl con
''' {0} en lugar del nombre del servicio, la parte del contrato antes del punto
''' ("StatisticalService" de "StatisticalService.IService").
''' </summary>
Public Class CLS_SupportServiceModel

    Public ReadOnly Property WSHttpBinding_ As WSHttpBinding
    Public ReadOnly Property EndpointAddress_ As EndpointAddress

    Public Sub New(ByVal contract_name As String)
        WSHttpBinding_ = New WSHttpBinding(My.Settings.SupportServiceSecurity)
        EndpointAddress_ = New EndpointAddress(String.Format(My.Settings.SupportServiceUrl, contract_name.Split("."c)(0)))
    End Sub

End Class
End Namespace
