' Holds one catalog configuration: name, code, description, the linked tree-configuration and
' catalog ids, and the account digit count. DataBaseFieldName gives the database column name for
' each property.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_CatalogoConfigInfo
        Public Property Id() As Integer

        ''' <summary>
        ''' Unlike the tree classes, these string properties have no initializer, so they are
        ''' Nothing until assigned.
        ''' </summary>
        Public Property Name() As String

        Public Property Code() As String

        Public Property Description() As String

        Public Property IdTreeConfig() As Integer

        Public Property IdCatalog() As Integer

        Public Property DigitosCta() As Integer

        Public Property IsCuentaContable() As Double

        Public Class DataBaseFieldName
            Public Const Id As String = "Num_Doc"
            Public Const Name As String = "Name"
            Public Const Code As String = "Code"
            Public Const Description As String = "Description"
            Public Const IdTreeConfig As String = "IdTreeConfig"
            Public Const IdCatalog As String = "IdCatalog"
            Public Const DigitosCta As String = "DigitosCta"
            Public Const IsCuentaContable As String = "IsCuentaContable"
        End Class
    End Class
End Namespace
