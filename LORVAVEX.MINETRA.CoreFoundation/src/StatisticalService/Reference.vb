Option Strict On
Option Explicit On

Namespace StatisticalService

    ''' <summary>
    ''' The statistics service's WCF contract, the piece of the service reference that ServiceClient
    ''' (Services/StatisticalServiceProxy.vb) implements. Binding and address come from EVRERA's
    ''' CLS_SupportServiceModel.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="StatisticalService.IService")>
    Public Interface IService

        ''' <summary>
        ''' Action and ReplyAction must match the service's own URIs exactly, or the call fails.
        ''' This method and its Async twin share them, so both send the same SaveStatistics message;
        ''' the Async form only hands back a Task to await.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/SaveStatistics", ReplyAction:="http://tempuri.org/IService/SaveStatisticsResponse")>
        Function SaveStatistics(ByVal datos As String) As Integer()

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/SaveStatistics", ReplyAction:="http://tempuri.org/IService/SaveStatisticsResponse")>
        Function SaveStatisticsAsync(ByVal datos As String) As System.Threading.Tasks.Task(Of Integer())

        ''' <summary>
        ''' The whole check object is serialized into the request, so its members must stay
        ''' serializable for the call to go through.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/SubmitCheck", ReplyAction:="http://tempuri.org/IService/SubmitCheckResponse")>
        Function SubmitCheck(ByVal check As CLS_ProductCheck_Info) As Integer

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/SubmitCheck", ReplyAction:="http://tempuri.org/IService/SubmitCheckResponse")>
        Function SubmitCheckAsync(ByVal check As CLS_ProductCheck_Info) As System.Threading.Tasks.Task(Of Integer)

        ''' <summary>
        ''' Both strings go to the service as given. The reply is a Date, a value type, so it is
        ''' never Nothing and callers need no null check.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetLastProductVerification", ReplyAction:="http://tempuri.org/IService/GetLastProductVerificationResponse")>
        Function GetLastProductVerification(ByVal product_name As String, ByVal hash As String) As Date

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetLastProductVerification", ReplyAction:="http://tempuri.org/IService/GetLastProductVerificationResponse")>
        Function GetLastProductVerificationAsync(ByVal product_name As String, ByVal hash As String) As System.Threading.Tasks.Task(Of Date)
    End Interface

    Partial Public Class ServiceClient

        ''' <summary>
        ''' Binding and address are passed unchanged to the base constructor, so each client is
        ''' fixed to one endpoint for its whole life; another endpoint needs a new client.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
    End Class
End Namespace
