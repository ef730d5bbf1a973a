Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' Document numbers of a book's header table, on the system connection.
''' </summary>
Public NotInheritable Class CLS_Book

    ''' <summary>
    ''' The highest NUM_DOC in the book; 0 when it holds no document.
    ''' </summary>
    Public Shared Function GetLastAssignedDocumentNumber(ByVal BookId As Integer) As Integer
        Dim Last As Object = New CLS_BaseDataObject().ExecuteScalar(String.Format("SELECT MAX(NUM_DOC) FROM [{0}]", GetHeaderTableName(BookId, String.Empty)), Nothing, Nothing)
        Return If(Last Is Nothing OrElse IsDBNull(Last), 0, CInt(Last))
    End Function

    Public Shared Function GetLastAssignedDocumentNumber(ByVal BookName As String) As Integer
        Return GetLastAssignedDocumentNumber(New CLS_Conf_Bloq().GetBookId(BookName))
    End Function

    Public Shared Function DocumentExistsInBook(ByVal BookId As Integer, ByVal DocumentId As Integer) As Boolean
        Return CInt(New CLS_BaseDataObject().ExecuteScalar(String.Format("SELECT COUNT(*) FROM [{0}] WHERE NUM_DOC = @NumDoc", GetHeaderTableName(BookId, String.Empty)), {"@NumDoc"}, {DocumentId})) > 0
    End Function

End Class
End Namespace
