' Holds one SQL trigger definition: name, description, code, script text, the book name it names,
' and three Int32 flags for insert, update and delete. FieldNames pairs each property with a field
' string, Id with num_Doc.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_TriggersSQL_Info
    Public Property Id As Int32
    ''' <summary>
    ''' Properties with no access modifier are Public in a class, the same as Id.
    ''' </summary>
    Property Name As String
    Property Description As String
    Property Code As String
    Property TriggerScript As String
    Property BookNameTrigger As String
    ''' <summary>
    ''' The flags are Int32 rather than Boolean, so the class puts no limit on their values.
    ''' </summary>
    Property IsTriggerInserted As Int32
    Property IsTriggerUpdated As Int32
    Property IsTriggerDeleted As Int32
    Public Class FieldNames
        Public Const Id As String = "num_Doc"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const Code As String = "Code"
        Public Const TriggerScript As String = "TriggerScript"
        Public Const BookNameTrigger As String = "BookNameTrigger"
        Public Const IsTriggerInserted As String = "IsTriggerInserted"
        Public Const IsTriggerUpdated As String = "IsTriggerUpdated"
        Public Const IsTriggerDeleted As String = "IsTriggerDeleted"
    End Class
End Class
End Namespace
