Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' A book's table names by its id, as CLS_BookDataset reads them, a simple query of a book's table, and
''' the rows that the internal books write into their header table.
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

    ''' <summary>
    ''' The header table of the active book of this name, on the system database; String.Empty when
    ''' there is none.
    ''' </summary>
    Public Function GetHeaderTableName(ByVal BookName As String) As String
        Return New CLS_MAESTRA().GetHeaderTableName(BookName)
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

    ''' <summary>
    ''' Inserts a row into the book's header table, each field's value going as a parameter; returns
    ''' the new row's key. With a Transaction the insert runs in it; an empty ConnectionString writes
    ''' to the system database.
    ''' </summary>
    Public Function InsertinBook(ByVal BookName As String, ByVal Fields As List(Of CLS_FieldValues), Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing,
                                 Optional ByVal ConnectionString As String = Nothing) As Integer
        Dim Table As String = GetRegisteredHeaderTable(BookName, Transaction, ConnectionString)
        Return CInt(Execute(String.Format("INSERT INTO [{0}] ([{1}]) VALUES (@{2}); SELECT SCOPE_IDENTITY()", Table, String.Join("], [", Fields.Select(Function(Field) Field.FieldName)),
                                          String.Join(", @", Fields.Select(Function(Field) Field.FieldName))), Fields, Nothing, Transaction, ConnectionString, True))
    End Function

    ''' <summary>
    ''' Sets the fields in the book's header row whose key (the table's primary key: NUM_DOC in the
    ''' tables that CLS_MAESTRA creates) is Id; returns the rows updated.
    ''' </summary>
    Public Function UpdateinBook(ByVal BookName As String, ByVal Fields As List(Of CLS_FieldValues), Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing,
                                 Optional ByVal Id As Integer = 0, Optional ByVal ConnectionString As String = Nothing) As Integer
        Dim Table As String = GetRegisteredHeaderTable(BookName, Transaction, ConnectionString)
        Dim Key As Object = Execute("SELECT k.COLUMN_NAME FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS t JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE k ON k.CONSTRAINT_NAME = t.CONSTRAINT_NAME " &
                                    "AND k.TABLE_NAME = t.TABLE_NAME WHERE t.CONSTRAINT_TYPE = 'PRIMARY KEY' AND UPPER(t.TABLE_NAME) = UPPER(@Table)",
                                    New List(Of CLS_FieldValues) From {New CLS_FieldValues("Table", Table, FieldType.Texto)}, Nothing, Transaction, ConnectionString, True)
        If Key Is Nothing OrElse IsDBNull(Key) Then Throw New Exception(String.Format("La tabla {0} del libro {1} no tiene llave primaria.", Table, BookName))
        Return CInt(Execute(String.Format("UPDATE [{0}] SET {1} WHERE [{2}] = @KeyId", Table, String.Join(", ", Fields.Select(Function(Field) String.Format("[{0}] = @{0}", Field.FieldName))), Key),
                            Fields, Id, Transaction, ConnectionString, False))
    End Function

    Friend Function GetRegisteredHeaderTable(ByVal BookName As String, ByVal Transaction As CLS_SqlCommandWithTransaction, ByVal ConnectionString As String) As String
        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq(ConnectionString) With {.Transaction = Transaction}.GetBook(BookName)
        If Book Is Nothing Then Throw New Exception(String.Format("El libro {0} no está registrado.", BookName))
        Return CLS_MAESTRA.HeaderTableName(Book)
    End Function

    ''' <summary>
    ''' Runs Sql with one parameter per field (and @KeyId when Id is given), on the transaction when there
    ''' is one.
    ''' </summary>
    Private Function Execute(ByVal Sql As String, ByVal Fields As List(Of CLS_FieldValues), ByVal Id As Object, ByVal Transaction As CLS_SqlCommandWithTransaction,
                             ByVal ConnectionString As String, ByVal Scalar As Boolean) As Object
        Dim Names As List(Of String) = Fields.Select(Function(Field) "@" & Field.FieldName).ToList()
        Dim Values As List(Of Object) = Fields.Select(AddressOf StoredValue).ToList()
        If Id IsNot Nothing Then Names.Add("@KeyId") : Values.Add(Id)
        If Transaction Is Nothing Then
            Dim Data As New CLS_Conf_Bloq(ConnectionString)
            Return If(Scalar, Data.ExecuteScalar(Sql, Names.ToArray(), Values.ToArray()), Data.ExecuteNonQuery(Sql, Names.ToArray(), Values.ToArray()))
        End If
        Using Command As SqlCommand = Transaction.CreateCommand(Sql, Names.ToArray(), Values.ToArray())
            Return If(Scalar, Command.ExecuteScalar(), Command.ExecuteNonQuery())
        End Using
    End Function

    ''' <summary>
    ''' A SiNo field is stored as a bit: True, "Si" and "True" (any case) are 1, anything else 0. Numero
    ''' and Fecha values may come as text; Nothing and empty numbers are NULL.
    ''' </summary>
    Private Function StoredValue(ByVal Field As CLS_FieldValues) As Object
        If Field.Value Is Nothing OrElse IsDBNull(Field.Value) Then Return DBNull.Value
        Select Case Field.Type
            Case FieldType.SiNo
                Return {"SI", "SÍ", "TRUE", "1"}.Contains(CStr(Field.Value).Trim.ToUpper)
            Case FieldType.Numero
                If String.IsNullOrWhiteSpace(CStr(Field.Value)) Then Return DBNull.Value
                Return CDec(Field.Value)
            Case FieldType.Fecha
                Return CDate(Field.Value)
            Case Else
                Return CStr(Field.Value)
        End Select
    End Function

    Private Function GetRegisteredBook(ByVal Registry As CLS_Conf_Bloq, ByVal BookId As Integer) As CLS_BookInfo
        Dim Book As CLS_BookInfo = Registry.GetBook(BookId)
        If Book Is Nothing Then Throw New Exception(String.Format("El libro {0} no está registrado.", BookId))
        Return Book
    End Function

End Module
End Namespace
