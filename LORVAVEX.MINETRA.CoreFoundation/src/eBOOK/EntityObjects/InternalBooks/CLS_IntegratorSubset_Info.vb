' Links a configuration, through ConfigurationKey, to one subset identified by SubsetKey and shown
' as SubsetName, with FieldNames giving the stored name for each property.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_IntegratorSubset_Info
#Region "Definicion de propiedades"
    Public Property Id As Integer
    Public Property ConfigurationKey As String
    Public Property SubsetKey As String
    Public Property SubsetName As String
#End Region

#Region "Definicion de campos"
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const ConfigurationKey As String = "ConfigurationKey"
        Public Const SubsetKey As String = "SubsetKey"
        Public Const SubsetName As String = "SubsetName"
    End Class
#End Region
End Class
End Namespace
