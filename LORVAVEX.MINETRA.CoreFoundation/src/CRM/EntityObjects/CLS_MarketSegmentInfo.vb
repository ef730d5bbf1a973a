' Market segment record whose nested FieldName constants give the column name for each property,
' with its string properties defaulting to String.Empty.
Namespace CRM.EntityObjects
    Public Class CLS_MarketSegmentInfo

        Public Sub New()
            MyBase.New()
        End Sub

        Public Class FieldName
            ''' <summary>
            ''' Id is the one property whose column name differs from its own name.
            ''' </summary>
            Public Const Id = "num_doc"
            Public Const Code = "Code"
            Public Const Name = "Name"
            Public Const Description = "Description"
        End Class

        Public Property Id As Long
        Public Property Code As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property Description As String = String.Empty
    End Class

End Namespace
