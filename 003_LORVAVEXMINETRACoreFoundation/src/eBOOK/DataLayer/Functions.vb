Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' A book's table names by its id, as CLS_BookDataset reads them, and a simple query of a book's table.
''' </summary>
Public Module Functions

    ''' <summary>
    ''' An empty ConnectionString reads the system database.
    ''' </summary>
    Public Function GetHeaderTableName(ByVal BookId As Integer, ByVal ConnectionString As String) As String
        Return CLS_MAESTRA.HeaderTableName(GetRegisteredBook(New CLS_Conf_Bloq(ConnectionString), BookId))
    End Function

    Public Function GetHeaderTableName(ByVal BookId As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As String
        Return CLS_MAESTRA.HeaderTableName(GetRegisteredBook(New CLS_Conf_Bloq With {.Transaction = Transaction}, BookId))
    End Function

    Public Function GetDetailTableName(ByVal BookId As Integer, ByVal ConnectionString As String) As String
        Return CLS_MAESTRA.DetailTableName(GetRegisteredBook(New CLS_Conf_Bloq(ConnectionString), BookId))
    End Function

    ''' <summary>
    ''' SELECT Columns FROM TableName WHERE Filter, on the system database.
    ''' </summary>
    Public Function GetSimpleQueryTable(ByVal Columns As String(), ByVal TableName As String, ByVal Filter As String) As DataTable
        Return GetSimpleQueryTable(Columns, TableName, Filter, New CLS_BaseDataObject().ConnectionString)
    End Function

    Public Function GetSimpleQueryTable(ByVal Columns As String(), ByVal TableName As String, ByVal Filter As String, ByVal ConnectionString As String) As DataTable
        Return (New CLS_BaseDataObject With {.ConnectionString = ConnectionString}).ExecuteDatatable(String.Format("SELECT {0} FROM {1} WHERE {2}", String.Join(", ", Columns), TableName, Filter), Nothing, Nothing)
    End Function

    Private Function GetRegisteredBook(ByVal Registry As CLS_Conf_Bloq, ByVal BookId As Integer) As CLS_BookInfo
        Dim Book As CLS_BookInfo = Registry.GetBook(BookId)
        If Book Is Nothing Then Throw New Exception(String.Format("El libro {0} no está registrado.", BookId))
        Return Book
    End Function

End Module
End Namespace
