' Holds one employee or user record as a set of settable properties, paired with the nested
' FieldName class that gives a string key for each of them. The class has no behavior of its own;
' callers fill and read the properties and use the FieldName constants wherever they need the key
' for a given property.
Namespace eBook.EntityObjects.DefaultBooks
   Public Class CLS_EmployeeUserInfo


      Public Property Id As Integer
      ''' <summary>
      ''' Initialized to String.Empty so an unset value reads as an empty string rather than
      ''' Nothing.
      ''' </summary>
      Public Property RFC As String = String.Empty
      Public Property NumEmpleado As String = String.Empty
      Public Property ClientId As Integer
      Public Property IsActive As Boolean
      Public Property IsWhoDecides As Boolean
      Public Property City As String = String.Empty
      Public Property District As String = String.Empty
      Public Property Email As String = String.Empty
      Public Property Extension As Integer
      Public Property Fax As String = String.Empty
      Public Property FaxExtension As String = String.Empty
      Public Property Name As String = String.Empty
      Public Property Password As String = String.Empty
      Public Property Position As String = String.Empty
      Public Property PostCode As String = String.Empty
      Public Property StateId As Integer
      Public Property Street As String = String.Empty
      Public Property Telephone As String = String.Empty
      Public Property Telephone2 As String = String.Empty
      Public Property UserName As String = String.Empty
      ''' <summary>
      ''' Unlike most string properties here, DirectoryCode, Empresa and Notas have no initializer,
      ''' so they start as Nothing rather than an empty string, and callers must check for Nothing
      ''' before using them.
      ''' </summary>
      Public Property DirectoryCode As String
      Public Property Empresa As String
      Public Property Notas As String
      Public Property AdminUser As Integer
      Public Property ClaveCliente As String = String.Empty
      Public Property EnvioAutomatico As Boolean = False


      Public Class FieldName
         ''' <summary>
         ''' Every other key matches its property name, but Id maps to "num_doc", so the key for Id
         ''' cannot be taken from the property name and FieldName.Id must be used.
         ''' </summary>
         Public Const Id As String = "num_doc"
         Public Const RFC As String = "RFC"
         Public Const NumEmpleado As String = "NumEmpleado"
         Public Const ClientId As String = "ClientId"
         Public Const IsActive As String = "IsActive"
         Public Const IsWhoDecides As String = "IsWhoDecides"
         Public Const City As String = "City"
         Public Const District As String = "District"
         Public Const Email As String = "Email"
         Public Const Extension As String = "Extension"
         Public Const Fax As String = "Fax"
         Public Const FaxExtension As String = "FaxExtension"
         Public Const Name As String = "Name"
         Public Const Password As String = "Password"
         Public Const Position As String = "Position"
         Public Const PostCode As String = "PostCode"
         Public Const StateId As String = "StateId"
         Public Const Street As String = "Street"
         Public Const Telephone As String = "Telephone"
         Public Const Telephone2 As String = "Telephone2"
         Public Const UserName As String = "UserName"
         Public Const DirectoryCode As String = "DirectoryCode"
         Public Const Empresa As String = "Empresa"
         Public Const Notas As String = "Notas"
         Public Const AdminUser As String = "AdminUser"
         Public Const ClaveCliente As String = "ClaveCliente"
         Public Const EnvioAutomatico As String = "EnvioAutomatico"

      End Class

   End Class
End Namespace
