' Records the outcome of one replication run for a hotel, naming its columns through flat Field_
' constants instead of a nested FieldName class.
Namespace CRM.EntityObjects

    Public Class CLS_ReplicationReportInfo
        Public Const Field_Id = "num_doc"
        Public Const Field_ProcessDate = "ProcessDate"
        Public Const Field_HotelId = "HotelId"
        Public Const Field_Comment = "Comment"
        Public Const Field_HasError = "HasError"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property Id As Integer
        ''' <summary>
        ''' Starts at a fixed early date rather than DateTime.MinValue, so an unset process date can
        ''' be recognised by that value.
        ''' </summary>
        Public Property ProcessDate As DateTime = New DateTime(1900, 1, 1)
        Public Property HotelId As Integer
        Public Property Comment As String = String.Empty
        Public Property HasError As Boolean
    End Class

End Namespace
