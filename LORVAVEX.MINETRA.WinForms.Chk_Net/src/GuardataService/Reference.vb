' Defines the wire types and client proxy for a remote WCF service. ConnectionInfo and ContactInfo
' are data contracts that DataContractSerializer reads from and writes to messages. ServiceClient
' hands each operation to the channel that ClientBase(Of IService) opens. A call goes from a
' ServiceClient method over that channel as serialized contract data, and the reply returns as a
' deserialized ContactInfo, ConnectionInfo or primitive. Both contract classes raise
' PropertyChanged from their setters so bound controls see edits, and both keep unrecognised
' incoming members in ExtensionData so they survive being sent back.
Option Strict On
Option Explicit On


Namespace GuardataService
    
    ''' <summary>
    ''' Holds the login, password and server strings that GetGuardataConnectionInfo returns. The
    ''' contract Name and Namespace must equal the ones the service uses, because
    ''' DataContractSerializer matches incoming elements by them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConnectionInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/GuardataWcfService.Entity"& _ 
        "Objects"),  _
     System.SerializableAttribute()>  _
    Public Class ConnectionInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Receives members the service sent that this contract does not declare, so they are
        ''' written out again when the object is sent back. NonSerialized keeps it out of
        ''' formatter-based serialization (the Serializable attribute), which cannot handle this
        ''' type.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept a stream that lacks this
        ''' field, leaving it Nothing instead of failing; the same applies to every field marked
        ''' this way in both classes.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoginField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServerField As String
        
        ''' <summary>
        ''' Browsable(false) hides this from property grids; the data-contract serializer still
        ''' reads and writes it through this property.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Login() As String
            Get
                Return Me.LoginField
            End Get
            Set
                ' Compares references, not text. Assigning the same instance does nothing. A
                ' different instance with equal characters, such as New String("x"c, 3) over a
                ' stored "xxx", still replaces the field and raises PropertyChanged. Nothing over
                ' Nothing raises nothing.
                If (Object.ReferenceEquals(Me.LoginField, value) <> true) Then
                    Me.LoginField = value
                    Me.RaisePropertyChanged("Login")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Server() As String
            Get
                Return Me.ServerField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ServerField, value) <> true) Then
                    Me.ServerField = value
                    Me.RaisePropertyChanged("Server")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each setter passes its own property name as a string, and handlers match on that text,
        ''' so renaming a property means changing its string too. RaiseEvent does nothing when no
        ''' handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Describes a user account as the service exchanges it: GetUser, GetUserById and ActivateUser
    ''' return one, and ContactConfigurationIsValid and SaveContact take one.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/GuardataWcfService.Entity"& _ 
        "Objects"),  _
     System.SerializableAttribute()>  _
    Public Class ContactInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        ''' <summary>
        ''' Stays 0 when a message omits Id, because the field is never initialised to anything
        ''' else.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsActivatedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.IdField
            End Get
            Set
                ' Integer values are compared by value, unlike the String setters. Setting Id to 7
                ' when it is already 7 raises nothing. Going from 7 to 8 stores 8 and raises
                ' PropertyChanged with "Id". IsActivated follows the same rule.
                If (Me.IdField.Equals(value) <> true) Then
                    Me.IdField = value
                    Me.RaisePropertyChanged("Id")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsActivated() As Boolean
            Get
                Return Me.IsActivatedField
            End Get
            Set
                If (Me.IsActivatedField.Equals(value) <> true) Then
                    Me.IsActivatedField = value
                    Me.RaisePropertyChanged("IsActivated")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserName() As String
            Get
                Return Me.UserNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    Me.UserNameField = value
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Each method makes one synchronous call through MyBase.Channel and returns the result
    ''' unchanged. It adds no argument checks, caching or retries, so faults and communication
    ''' exceptions from the channel reach the caller directly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ServiceClient
        Inherits System.ServiceModel.ClientBase(Of GuardataService.IService)
        Implements GuardataService.IService
        
        Public Sub DoWork() Implements GuardataService.IService.DoWork
            MyBase.Channel.DoWork
        End Sub
        
        Public Function HelloWorld() As String Implements GuardataService.IService.HelloWorld
            Return MyBase.Channel.HelloWorld
        End Function
        
        ''' <summary>
        ''' The user string is sent exactly as given, with no trimming or null check on this side.
        ''' </summary>
        Public Function GetUser(ByVal User As String) As ContactInfo Implements GuardataService.IService.GetUser
            Return MyBase.Channel.GetUser(User)
        End Function
        
        Public Function GetUserById(ByVal UserId As Integer) As ContactInfo Implements GuardataService.IService.GetUserById
            Return MyBase.Channel.GetUserById(UserId)
        End Function
        
        Public Function ActivateUser(ByVal UserId As Integer) As ContactInfo Implements GuardataService.IService.ActivateUser
            Return MyBase.Channel.ActivateUser(UserId)
        End Function
        
        Public Function ContactConfigurationIsValid(ByVal ContactInfo As ContactInfo) As Boolean Implements GuardataService.IService.ContactConfigurationIsValid
            Return MyBase.Channel.ContactConfigurationIsValid(ContactInfo)
        End Function
        
        Public Function ContactEmailExists(ByVal Email As String) As Boolean Implements GuardataService.IService.ContactEmailExists
            Return MyBase.Channel.ContactEmailExists(Email)
        End Function
        
        Public Function ContactUserNameExists(ByVal UserName As String) As Boolean Implements GuardataService.IService.ContactUserNameExists
            Return MyBase.Channel.ContactUserNameExists(UserName)
        End Function
        
        Public Function SaveContact(ByVal ContactInfo As ContactInfo) As Integer Implements GuardataService.IService.SaveContact
            Return MyBase.Channel.SaveContact(ContactInfo)
        End Function
        
        ''' <summary>
        ''' The two Integer arguments go out in the order the contract declares. Swapping them at a
        ''' call site still compiles, so callers must keep the user id first and the order id
        ''' second.
        ''' </summary>
        Public Function RegisterGuardataPurchase(ByVal GuardataUserId As Integer, ByVal LicenseOrderId As Integer) As Boolean Implements GuardataService.IService.RegisterGuardataPurchase
            Return MyBase.Channel.RegisterGuardataPurchase(GuardataUserId, LicenseOrderId)
        End Function
        
        ''' <summary>
        ''' Takes no arguments; each call deserializes a new ConnectionInfo from the reply, so
        ''' changing the returned object does not affect the service.
        ''' </summary>
        Public Function GetGuardataConnectionInfo() As ConnectionInfo Implements GuardataService.IService.GetGuardataConnectionInfo
            Return MyBase.Channel.GetGuardataConnectionInfo
        End Function
    End Class
    
End Namespace
