' Sales office record with column-name constants; its properties have no initialisers, so Name and
' Description stay Nothing until assigned.
Namespace CRM.EntityObjects
    Public Class CLS_SalesOfficeInfo
        Public Class FieldName
            Public Const Id = "num_doc"
            Public Const Name = "Name"
            Public Const Description = "Description"

        End Class

        Public Property Id As Long
        Public Property Name As String
        Public Property Description As String
    End Class
End Namespace
