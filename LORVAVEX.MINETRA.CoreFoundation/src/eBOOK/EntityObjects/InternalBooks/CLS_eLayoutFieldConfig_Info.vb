' Describes one field of an eLayout, tied to a parent record through eLayoutBookConfigId, with its
' FieldName, ValueIndex, ValueLenght and a mandatory flag. FieldNames pairs each property with a
' field string, Id as NUM_DOC.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_eLayoutFieldConfig_Info
    Public Property Id As Integer
    Public Property eLayoutBookConfigId As Integer
    Public Property FieldName As String
    Public Property ValueIndex As Integer
    Public Property ValueLenght As Integer
    Public Property IsMandatory As Boolean
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const eLayoutBookConfigId As String = "eLayoutBookConfigId"
        Public Const FieldName As String = "FieldName"
        Public Const ValueIndex As String = "ValueIndex"
        Public Const ValueLenght As String = "ValueLenght"
        Public Const IsMandatory As String = "IsMandatory"
    End Class
End Class
End Namespace
