Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' A book's table names by its id, as CLS_BookDataset reads them.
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

    Private Function GetRegisteredBook(ByVal Registry As CLS_Conf_Bloq, ByVal BookId As Integer) As CLS_BookInfo
        Dim Book As CLS_BookInfo = Registry.GetBook(BookId)
        If Book Is Nothing Then Throw New Exception(String.Format("El libro {0} no está registrado.", BookId))
        Return Book
    End Function

End Module
End Namespace
