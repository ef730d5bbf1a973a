' Holds a record with an Id, a BookId, a page name and description, a relation type and relation
' field, and a ViewId. The nested FieldName constants give the column name each property maps to.
Namespace CRM.EntityObjects
Public Class CLS_CustomerAdditionalInfo
    Public Property Id As Integer
    Public Property BookId As Integer
    Public Property PageName As String = String.Empty
    Public Property PageDescription As String = String.Empty
    Public Property RelationType As eRelationType
    Public Enum eRelationType
        ''' <summary>
        ''' Because OneToOne is 0, it is the value an unset RelationType holds.
        ''' </summary>
        OneToOne = 0
        OneToMany
    End Enum
    Public Property RelationFieldName As String = String.Empty
    Public Property ViewId As Integer

    Public Class FieldName
        ''' <summary>
        ''' Id maps to num_doc and RelationFieldName maps to RelationField, not to names matching
        ''' the properties.
        ''' </summary>
        Public Const Id As String = "num_doc"
        Public Const BookId As String = "BookId"
        Public Const PageName As String = "PageName"
        Public Const PageDescription As String = "PageDescription"
        Public Const RelationType As String = "RelationType"
        Public Const RelationFieldName As String = "RelationField"
        Public Const ViewId As String = "ViewId"
    End Class

End Class
End Namespace
