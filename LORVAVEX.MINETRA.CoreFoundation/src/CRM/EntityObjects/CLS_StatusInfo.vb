' Status record shaped like the market segment class: FieldName constants name the columns, Id
' maps to num_doc, and Code, Name and Description default to String.Empty.
Imports LORVAVEX.EVRERA.ORM.Attributes

Namespace CRM.EntityObjects
    Public Class CLS_StatusInfo
        Public Class FieldName
            Public Const Id = "num_doc"
            Public Const Code = "Code"
            Public Const Name = "Name"
            Public Const Description = "Description"

        End Class

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property Id As Long
        Public Property Code As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property Description As String = String.Empty
    End Class
End Namespace
