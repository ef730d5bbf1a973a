Option Strict On
Option Explicit On

Namespace GuardataService

    ''' <summary>
    ''' The Guardata backup service's WCF contract, the piece of the service reference that
    ''' ServiceClient implements. The client's endpoint for it (contract "GuardataService.IService")
    ''' comes from the application configuration file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="GuardataService.IService")>
    Public Interface IService

        ''' <summary>
        ''' Each attribute fixes the action and reply action for its call, and these strings, not
        ''' the method name, are what the service matches on. DoWork is a Sub, but IsOneWay is not
        ''' set, so the client still waits for the reply message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/DoWork", ReplyAction:="http://tempuri.org/IService/DoWorkResponse")>
        Sub DoWork()

        ''' <summary>
        ''' Takes nothing and answers with a String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/HelloWorld", ReplyAction:="http://tempuri.org/IService/HelloWorldResponse")>
        Function HelloWorld() As String

        ''' <summary>
        ''' GetUser looks a user up by a String, GetUserById below by an Integer; both answer with
        ''' the ContactInfo type of this service reference.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetUser", ReplyAction:="http://tempuri.org/IService/GetUserResponse")>
        Function GetUser(ByVal User As String) As ContactInfo

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetUserById", ReplyAction:="http://tempuri.org/IService/GetUserByIdResponse")>
        Function GetUserById(ByVal UserId As Integer) As ContactInfo

        ''' <summary>
        ''' Takes the same Integer id as GetUserById and also answers with a ContactInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ActivateUser", ReplyAction:="http://tempuri.org/IService/ActivateUserResponse")>
        Function ActivateUser(ByVal UserId As Integer) As ContactInfo

        ''' <summary>
        ''' Sends a whole ContactInfo and gets back only a Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ContactConfigurationIsValid", ReplyAction:="http://tempuri.org/IService/ContactConfigurationIsValidResponse")>
        Function ContactConfigurationIsValid(ByVal ContactInfo As ContactInfo) As Boolean

        ''' <summary>
        ''' ContactEmailExists and ContactUserNameExists below each send one String and get a
        ''' Boolean back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ContactEmailExists", ReplyAction:="http://tempuri.org/IService/ContactEmailExistsResponse")>
        Function ContactEmailExists(ByVal Email As String) As Boolean

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ContactUserNameExists", ReplyAction:="http://tempuri.org/IService/ContactUserNameExistsResponse")>
        Function ContactUserNameExists(ByVal UserName As String) As Boolean

        ''' <summary>
        ''' Sends a ContactInfo and answers with an Integer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/SaveContact", ReplyAction:="http://tempuri.org/IService/SaveContactResponse")>
        Function SaveContact(ByVal ContactInfo As ContactInfo) As Integer

        ''' <summary>
        ''' Two Integers in the order GuardataUserId then LicenseOrderId. Swapping them at a call
        ''' site still compiles because both are Integer, so their order must be kept by hand.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/RegisterGuardataPurchase", ReplyAction:="http://tempuri.org/IService/RegisterGuardataPurchaseResponse")>
        Function RegisterGuardataPurchase(ByVal GuardataUserId As Integer, ByVal LicenseOrderId As Integer) As Boolean

        ''' <summary>
        ''' No arguments; answers with the ConnectionInfo type of the same reference.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetGuardataConnectionInfo", ReplyAction:="http://tempuri.org/IService/GetGuardataConnectionInfoResponse")>
        Function GetGuardataConnectionInfo() As ConnectionInfo

    End Interface

End Namespace
