' Holds one validation rule tied to a layout field through eLayoutFieldConfigId: a Double
' LevelRisk, an alert message, a comparator type and value, and a Regex. FieldNames pairs each
' property with a field string, Id as NUM_DOC.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_eLayoutFieldValidation_Info
    Public Property Id As Integer
    Public Property eLayoutFieldConfigId As Integer
    Public Property LevelRisk As Double
    Public Property MessageAlert As String
    ''' <summary>
    ''' A bare Integer with no enum here, while ComparatorValue is kept as a String whatever the
    ''' kind of comparison.
    ''' </summary>
    Public Property ComparatorType As Integer
    Public Property ComparatorValue As String
    Public Property Regex As String
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const eLayoutFieldConfigId As String = "eLayoutFieldConfigId"
        Public Const LevelRisk As String = "LevelRisk"
        Public Const MessageAlert As String = "MessageAlert"
        Public Const ComparatorType As String = "ComparatorType"
        Public Const ComparatorValue As String = "ComparatorValue"
        Public Const Regex As String = "Regex"
    End Class
End Class
End Namespace
