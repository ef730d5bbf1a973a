Namespace Common.DataLayer
''' <summary>
''' One field of a book row, as Functions.InsertinBook and UpdateinBook write it: the column, its value
''' and the kind of field, which says how the value is stored.
''' </summary>
Public Class CLS_FieldValues

    Public Sub New(ByVal FieldName As String, ByVal Value As Object, ByVal Type As FieldType)
        Me.FieldName = FieldName
        Me.Value = Value
        Me.Type = Type
    End Sub

    Public ReadOnly Property FieldName As String
    Public ReadOnly Property Value As Object
    Public ReadOnly Property Type As FieldType

End Class
End Namespace
