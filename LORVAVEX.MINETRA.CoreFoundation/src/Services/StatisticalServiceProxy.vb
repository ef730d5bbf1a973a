' Calls a remote statistics and product-verification service with stored username/password
' credentials. Each public method builds a new binding and endpoint from contract_name, creates a
' ServiceClient over them, copies Credentials into it, makes exactly one call, and then closes or
' aborts that client. Any failure, including one thrown while closing, is replaced by a new
' Exception whose text adds ex.Message but keeps no inner exception or original stack. The same
' file holds the data contract sent by SubmitCheck and the client class that forwards each
' operation to its channel.
Imports System
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.StatisticalService

Namespace Services

Public Class CLS_StatisticalService

  ''' <summary>
  ''' Passed to CLS_SupportServiceModel on every call; the WSHttpBinding_ and EndpointAddress_ it
  ''' exposes are what ServiceClient connects with.
  ''' </summary>
  Public Const contract_name As String = "StatisticalService.IService"
  ''' <summary>
  ''' Read at the start of every call rather than copied once, so replacing or editing Credentials
  ''' changes the identity used by later calls.
  ''' </summary>
  Public Property Credentials As ClientCredentials
  Public Sub New(ByVal username As String, ByVal password As String)
    Credentials = New ClientCredentials
    Credentials.Username = username
    Credentials.Password = password
  End Sub
  ''' <summary>
  ''' Returns the Integer array produced by the service's SaveStatistics operation for the given
  ''' text.
  ''' </summary>
  Public Function SaveStatistics(ByVal stads_info As String) As Integer()
    Try
      Dim remoteAddress As New EVRERA.BusinessLayer.CLS_SupportServiceModel(contract_name)

      ' 00:03:00 parses to three minutes; only this method overrides the send, close and open
      ' timeouts, so the other two calls keep whatever the binding supplies.
      remoteAddress.WSHttpBinding_.SendTimeout = TimeSpan.Parse("00:03:00")
      remoteAddress.WSHttpBinding_.CloseTimeout = TimeSpan.Parse("00:03:00")
      remoteAddress.WSHttpBinding_.OpenTimeout = TimeSpan.Parse("00:03:00")

      ' A new client per call means no connection state is shared between calls or threads.
      Dim proxy As New ServiceClient(remoteAddress.WSHttpBinding_, remoteAddress.EndpointAddress_)

      Try
        ' Credentials must be assigned before the call opens the channel; WCF makes
        ' ClientCredentials read-only once the client is open.
        proxy.ClientCredentials.UserName.UserName = Credentials.Username
        proxy.ClientCredentials.UserName.Password = Credentials.Password
        Return proxy.SaveStatistics(stads_info)
      Finally
        ' Close is tried only in the Opened state. A faulted or never-opened client is aborted instead,
        ' because Close on a faulted client throws and would hide the original exception.
        If proxy.State = ServiceModel.CommunicationState.Opened Then
          proxy.Close()
        Else
          proxy.Abort()
        End If
      End Try
    Catch ex As Exception
      ' The check trims and upper-cases the inner message, so " db_command_error " also gets the
      ' database-specific text; everything else, including errors without an inner exception, gets
      ' the generic text with ex.Message.
      If Not ex.InnerException Is Nothing AndAlso ex.InnerException.Message.ToUpper.Trim = "DB_COMMAND_ERROR" Then
        Throw New Exception("Se ha presentado un error con la base de datos, intente de nuevo mas tarde.")
      Else
        Throw New Exception(String.Format("Error al guardar las estadisticas. {0}. Comuniquese con el area de soporte de MINETRA.", ex.Message))
      End If
    End Try
  End Function
  ''' <summary>
  ''' Sends one CLS_ProductCheck_Info and returns the Integer the service replies with; unlike
  ''' SaveStatistics, it does not change the binding's timeouts.
  ''' </summary>
  Public Function SubmitCheck(ByVal check_info As CLS_ProductCheck_Info) As Integer
    Try
      Dim remoteAddress As New EVRERA.BusinessLayer.CLS_SupportServiceModel(contract_name)
      Dim proxy As New ServiceClient(remoteAddress.WSHttpBinding_, remoteAddress.EndpointAddress_)

      Try
        proxy.ClientCredentials.UserName.UserName = Credentials.Username
        proxy.ClientCredentials.UserName.Password = Credentials.Password
        Return proxy.SubmitCheck(check_info)
      Finally
        If proxy.State = ServiceModel.CommunicationState.Opened Then
          proxy.Close()
        Else
          proxy.Abort()
        End If
      End Try
    Catch ex As Exception
      ' Every failure maps to this one message; no inner-exception code is inspected here.
      Throw New Exception(String.Format("Error al guardar la verificación del producto. {0}. Comuniquese con el area de soporte de MINETRA.", ex.Message))
    End Try
  End Function
  ''' <summary>
  ''' Returns the Date the service reports for the pair of product_name and hash.
  ''' </summary>
  Public Function GetLastProductVerification(ByVal product_name As String, ByVal hash As String) As DateTime
    Try
      Dim remoteAddress As New EVRERA.BusinessLayer.CLS_SupportServiceModel(contract_name)
      Dim proxy As New ServiceClient(remoteAddress.WSHttpBinding_, remoteAddress.EndpointAddress_)

      Try
        proxy.ClientCredentials.UserName.UserName = Credentials.Username
        proxy.ClientCredentials.UserName.Password = Credentials.Password
        Return proxy.GetLastProductVerification(product_name, hash)
      Finally
        If proxy.State = ServiceModel.CommunicationState.Opened Then
          proxy.Close()
        Else
          proxy.Abort()
        End If
      End Try
    Catch ex As Exception
      Throw New Exception(String.Format("Error al consultar la última verificación del producto. {0}. Comuniquese con el area de soporte de MINETRA.", ex.Message))
    End Try
  End Function
  ''' <summary>
  ''' Plain holder for the two strings, separate from the WCF credential type on ServiceClient;
  ''' nothing here validates them, so Nothing values are passed on to the client.
  ''' </summary>
  Public Class ClientCredentials
    Public Property Username As String
    Public Property Password As String
  End Class

End Class

End Namespace

Namespace StatisticalService
  ''' <summary>
  ''' The contract name and namespace must match the service side, or the data members will not bind
  ''' during serialization.
  ''' </summary>
  <System.Serializable(),
   System.Runtime.Serialization.DataContractAttribute(Name:="CLS_ProductCheck_Info", [Namespace]:="http://schemas.datacontract.org/2004/07/StatisticalServiceCore.EntityObjects"),
   System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
   System.Diagnostics.DebuggerStepThrough()>
  Public Class CLS_ProductCheck_Info
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

#Region "Members"
    ''' <summary>
    ''' Holds members received from the service that this class does not declare, so they survive a
    ''' round trip; it is excluded from binary serialization.
    ''' </summary>
    <System.NonSerialized()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    <System.Runtime.Serialization.OptionalField()>
    Private FechaVerificacionField As Date
    <System.Runtime.Serialization.OptionalField()>
    Private HashField As String
    <System.Runtime.Serialization.OptionalField()>
    Private IdField As Integer
    <System.Runtime.Serialization.OptionalField()>
    Private LicenciaMinetraField As String
    <System.Runtime.Serialization.OptionalField()>
    Private LicenciaProductoField As String
    <System.Runtime.Serialization.OptionalField()>
    Private ProductoField As String
    <System.Runtime.Serialization.OptionalField()>
    Private ReferenciaField As String
#End Region

#Region "Properties"
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
      Get
        Return Me.extensionDataField
      End Get
      Set(value As System.Runtime.Serialization.ExtensionDataObject)
        Me.extensionDataField = value
      End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property FechaVerificacion As Date
      Get
        Return Me.FechaVerificacionField
      End Get
      Set(value As Date)
        ' A setter raises PropertyChanged only when the value actually changes; Date and Integer
        ' compare by value.
        If Not Me.FechaVerificacionField.Equals(value) Then
          Me.FechaVerificacionField = value
          Me.RaisePropertyChanged("FechaVerificacion")
        End If
      End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Hash As String
      Get
        Return Me.HashField
      End Get
      Set(value As String)
        ' Strings compare by reference, so assigning an equal string held in a different instance
        ' still stores it and raises PropertyChanged.
        If Not Object.ReferenceEquals(Me.HashField, value) Then
          Me.HashField = value
          Me.RaisePropertyChanged("Hash")
        End If
      End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Id As Integer
      Get
        Return Me.IdField
      End Get
      Set(value As Integer)
        If Not Me.IdField.Equals(value) Then
          Me.IdField = value
          Me.RaisePropertyChanged("Id")
        End If
      End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property LicenciaMinetra As String
      Get
        Return Me.LicenciaMinetraField
      End Get
      Set(value As String)
        If Not Object.ReferenceEquals(Me.LicenciaMinetraField, value) Then
          Me.LicenciaMinetraField = value
          Me.RaisePropertyChanged("LicenciaMinetra")
        End If
      End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property LicenciaProducto As String
      Get
        Return Me.LicenciaProductoField
      End Get
      Set(value As String)
        If Not Object.ReferenceEquals(Me.LicenciaProductoField, value) Then
          Me.LicenciaProductoField = value
          Me.RaisePropertyChanged("LicenciaProducto")
        End If
      End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Producto As String
      Get
        Return Me.ProductoField
      End Get
      Set(value As String)
        If Not Object.ReferenceEquals(Me.ProductoField, value) Then
          Me.ProductoField = value
          Me.RaisePropertyChanged("Producto")
        End If
      End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Referencia As String
      Get
        Return Me.ReferenciaField
      End Get
      Set(value As String)
        If Not Object.ReferenceEquals(Me.ReferenciaField, value) Then
          Me.ReferenciaField = value
          Me.RaisePropertyChanged("Referencia")
        End If
      End Set
    End Property
#End Region

#Region "Events"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
      ' Handlers receive the property name as a string; with no subscribers, RaiseEvent does
      ' nothing.
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

  End Class
  <Diagnostics.DebuggerStepThrough(),
   System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")>
  Partial Public Class ServiceClient
    Inherits System.ServiceModel.ClientBase(Of IService)
    Implements IService

#Region "Methods"
    ''' <summary>
    ''' Each operation has a blocking form and a Task form, and both forward straight to the channel
    ''' of the base ClientBase.
    ''' </summary>
    Public Function SubmitCheck(ByVal check As CLS_ProductCheck_Info) As Integer Implements IService.SubmitCheck
      Return MyBase.Channel.SubmitCheck(check)
    End Function

    Public Function [SubmitCheckAsync](ByVal check As CLS_ProductCheck_Info) As System.Threading.Tasks.Task(Of Integer) Implements IService.SubmitCheckAsync
      Return MyBase.Channel.SubmitCheckAsync(check)
    End Function

    Public Function GetLastProductVerification(ByVal product_name As String, ByVal hash As String) As Date Implements IService.GetLastProductVerification
      Return MyBase.Channel.GetLastProductVerification(product_name, hash)
    End Function

    Public Function GetLastProductVerificationAsync(ByVal product_name As String, ByVal hash As String) As System.Threading.Tasks.Task(Of Date) Implements IService.GetLastProductVerificationAsync
      Return MyBase.Channel.GetLastProductVerificationAsync(product_name, hash)
    End Function

    Public Function SaveStatistics(ByVal datos As String) As Integer() Implements IService.SaveStatistics
      Return MyBase.Channel.SaveStatistics(datos)
    End Function

    Public Function [SaveStatisticsAsync](ByVal datos As String) As System.Threading.Tasks.Task(Of Integer()) Implements IService.SaveStatisticsAsync
      Return MyBase.Channel.SaveStatisticsAsync(datos)
    End Function
#End Region
  End Class
End Namespace
