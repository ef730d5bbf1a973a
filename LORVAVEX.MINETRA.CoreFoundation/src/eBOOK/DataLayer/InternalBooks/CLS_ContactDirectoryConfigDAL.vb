Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' Data access for the contact directories' configurations, the internal book iDirectoryConfig: one
''' row per directory, with its code, name and description, whether it is public, and the book that
''' holds its contacts. Columns as CLS_ContactDirectoryConfigInfo.FieldName.
''' </summary>
Public Class CLS_ContactDirectoryConfigDAL
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' The registry name of the book; HeaderTable, and the writes that go through Functions, all
    ''' find the table from this name, so every query follows whichever book is registered under it.
    ''' </summary>
    Public Const BookName As String = "iDirectoryConfig"

#Region "Read"
    ''' <summary>
    ''' Maps one header row to a configuration. Id is read as it stands, while the other columns go
    ''' through Value so that a NULL column arrives as Nothing. A Nothing row gives Nothing, which
    ''' is how the lookups by Id and by code report a miss.
    ''' </summary>
    Public Function GetDirectoryConfig(ByVal Row As DataRow) As CLS_ContactDirectoryConfigInfo
        If Row Is Nothing Then Return Nothing
        Return New CLS_ContactDirectoryConfigInfo With {.Id = Row(CLS_ContactDirectoryConfigInfo.FieldName.Id), .Code = Value(Row, CLS_ContactDirectoryConfigInfo.FieldName.Code),
            .Name = Value(Row, CLS_ContactDirectoryConfigInfo.FieldName.Name), .Description = Value(Row, CLS_ContactDirectoryConfigInfo.FieldName.Description),
            .BookId = Value(Row, CLS_ContactDirectoryConfigInfo.FieldName.BookId), .IsPublic = Value(Row, CLS_ContactDirectoryConfigInfo.FieldName.IsPublic)}
    End Function

    ''' <summary>
    ''' Nothing when there is no such configuration.
    ''' </summary>
    Public Function GetDirectoryConfig(ByVal Id As Integer) As CLS_ContactDirectoryConfigInfo
        ' If there are no rows, FirstOrDefault gives Nothing, which the row overload passes
        ' straight back; if several rows come back, only the first is mapped.
        Return GetDirectoryConfig(SelectRows(CLS_ContactDirectoryConfigInfo.FieldName.Id, Id).Rows.Cast(Of DataRow).FirstOrDefault())
    End Function

    Public Function GetDirectoryConfig(ByVal Code As String) As CLS_ContactDirectoryConfigInfo
        ' When two rows share a code, the first one returned wins; ConfigurationIsValid's
        ' duplicate check is what keeps codes unique.
        Return GetDirectoryConfig(SelectRows(CLS_ContactDirectoryConfigInfo.FieldName.Code, Code).Rows.Cast(Of DataRow).FirstOrDefault())
    End Function

    ''' <summary>
    ''' 0 when no configuration has this code.
    ''' </summary>
    Public Function GetId(ByVal DirectoryCode As String) As Integer
        ' For a code that no row has, GetDirectoryConfig gives Nothing, so the result is 0, the
        ' value ConfigurationIsValid reads as "code unused".
        Dim Config As CLS_ContactDirectoryConfigInfo = GetDirectoryConfig(DirectoryCode)
        Return If(Config Is Nothing, 0, Config.Id)
    End Function

    ''' <summary>
    ''' A configuration needs a code, a name and its book, and no other configuration may have its code.
    ''' </summary>
    Public Function ConfigurationIsValid(ByVal Config As CLS_ContactDirectoryConfigInfo) As Boolean
        ' A blank or whitespace code or name, or a BookId of 0 or less, fails here before any
        ' query runs.
        If String.IsNullOrWhiteSpace(Config.Code) OrElse String.IsNullOrWhiteSpace(Config.Name) OrElse Config.BookId <= 0 Then Return False
        ' The code may exist only as this same configuration. For example, editing Id 5 whose code
        ' is found under Id 5 passes, but a code found under Id 7 fails.
        Dim Existing As Integer = GetId(Config.Code)
        Return Existing = 0 OrElse Existing = Config.Id
    End Function

    ''' <summary>
    ''' The rows whose fields equal those given (a code, name, description or book); all when none is.
    ''' </summary>
    Public Function FindBy(ByVal Config As CLS_ContactDirectoryConfigInfo) As List(Of CLS_ContactDirectoryConfigInfo)
        ' The three lists stay in step, so each field that is used adds its condition, its
        ' parameter name and its value at the same index.
        Dim Criteria As New List(Of String)
        Dim Names As New List(Of String)
        Dim Values As New List(Of Object)
        ' BookId becomes Nothing when it is 0 or less, so an unset book does not filter. IsPublic
        ' is not in this set, so it never filters.
        For Each Field As KeyValuePair(Of String, Object) In {New KeyValuePair(Of String, Object)(CLS_ContactDirectoryConfigInfo.FieldName.Code, Config.Code),
                                                              New KeyValuePair(Of String, Object)(CLS_ContactDirectoryConfigInfo.FieldName.Name, Config.Name),
                                                              New KeyValuePair(Of String, Object)(CLS_ContactDirectoryConfigInfo.FieldName.Description, Config.Description),
                                                              New KeyValuePair(Of String, Object)(CLS_ContactDirectoryConfigInfo.FieldName.BookId, If(Config.BookId > 0, CObj(Config.BookId), Nothing))}
            ' Only Nothing skips a field; an empty string still filters, and it matches only rows
            ' whose column equals that value.
            If Field.Value IsNot Nothing Then
                Criteria.Add(String.Format("[{0}] = @{0}", Field.Key))
                Names.Add("@" & Field.Key)
                Values.Add(Field.Value)
            End If
        Next
        ' With no criteria the WHERE clause is left out, and every row of the table is returned.
        Dim Sql As String = String.Format("SELECT * FROM [{0}]", HeaderTable()) & If(Criteria.Count > 0, " WHERE " & String.Join(" AND ", Criteria), String.Empty)
        Return ExecuteDatatable(Sql, Names.ToArray(), Values.ToArray()).Rows.Cast(Of DataRow).Select(AddressOf GetDirectoryConfig).ToList()
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        ' Lists Id, code and name for every configuration, ordered by the code column.
        Return ExecuteDatatable(String.Format("SELECT {0}, {1}, {2} FROM [{3}] ORDER BY {1}", CLS_ContactDirectoryConfigInfo.FieldName.Id, CLS_ContactDirectoryConfigInfo.FieldName.Code,
                                              CLS_ContactDirectoryConfigInfo.FieldName.Name, HeaderTable()), Nothing, Nothing)
    End Function

    ''' <summary>
    ''' The directories whose contacts are in this book.
    ''' </summary>
    Public Function GetSimpleHelpTable(ByVal BookId As Integer) As DataTable
        Return ExecuteDatatable(String.Format("SELECT {0}, {1}, {2} FROM [{3}] WHERE {4} = @BookId ORDER BY {1}", CLS_ContactDirectoryConfigInfo.FieldName.Id, CLS_ContactDirectoryConfigInfo.FieldName.Code,
                                              CLS_ContactDirectoryConfigInfo.FieldName.Name, HeaderTable(), CLS_ContactDirectoryConfigInfo.FieldName.BookId), {"@BookId"}, {BookId})
    End Function
#End Region

#Region "Write"
    ''' <summary>
    ''' Returns the new configuration's Id.
    ''' </summary>
    Public Function Insert(ByVal Config As CLS_ContactDirectoryConfigInfo) As Integer
        ' No transaction is passed, so the insert runs alone on this object's ConnectionString;
        ' the Id returned is the key that InsertinBook reads back.
        Return Functions.InsertinBook(BookName, Fields(Config), Nothing, ConnectionString)
    End Function

    ''' <summary>
    ''' Returns the rows updated.
    ''' </summary>
    Public Function Update(ByVal Config As CLS_ContactDirectoryConfigInfo) As Integer
        ' UpdateinBook looks up the table's primary key column and sets every field from Fields on
        ' the row whose key is Config.Id; the result is 0 when no row has that key.
        Return Functions.UpdateinBook(BookName, Fields(Config), Nothing, Config.Id, ConnectionString)
    End Function

    Public Function Delete(ByVal Id As Integer) As Integer
        ' Returns the number of rows removed, which is 0 for an unknown Id.
        Return ExecuteNonQuery(String.Format("DELETE FROM [{0}] WHERE {1} = @Id", HeaderTable(), CLS_ContactDirectoryConfigInfo.FieldName.Id), {"@Id"}, {Id})
    End Function
#End Region

#Region "Privados"
    ''' <summary>
    ''' These are the columns that Insert and Update write; Id is left out because it is the key.
    ''' The types drive StoredValue's conversion: for example, IsPublic True becomes the text
    ''' "TRUE", which is in the SiNo list and so is stored as 1.
    ''' </summary>
    Private Function Fields(ByVal Config As CLS_ContactDirectoryConfigInfo) As List(Of CLS_FieldValues)
        Return New List(Of CLS_FieldValues) From {
            New CLS_FieldValues(CLS_ContactDirectoryConfigInfo.FieldName.Code, Config.Code, FieldType.Clave),
            New CLS_FieldValues(CLS_ContactDirectoryConfigInfo.FieldName.Name, Config.Name, FieldType.Texto),
            New CLS_FieldValues(CLS_ContactDirectoryConfigInfo.FieldName.Description, Config.Description, FieldType.Texto),
            New CLS_FieldValues(CLS_ContactDirectoryConfigInfo.FieldName.BookId, Config.BookId, FieldType.Numero),
            New CLS_FieldValues(CLS_ContactDirectoryConfigInfo.FieldName.IsPublic, Config.IsPublic, FieldType.SiNo)}
    End Function

    Private Function SelectRows(ByVal Column As String, ByVal Value As Object) As DataTable
        ' The column name is built into the SQL text, while the value always travels as the @Value
        ' parameter.
        Return ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE [{1}] = @Value", HeaderTable(), Column), {"@Value"}, {Value})
    End Function

    Private Function HeaderTable() As String
        ' The table name is resolved again on every call, using this object's ConnectionString; an
        ' empty name means the book is not registered there, and the next line throws.
        Dim Table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        If String.IsNullOrWhiteSpace(Table) Then Throw New Exception(String.Format("No pudo obtenerse el nombre de la tabla HEADER del libro ({0})", BookName))
        Return Table
    End Function

    Private Shared Function Value(ByVal Row As DataRow, ByVal Column As String) As Object
        ' DBNull becomes Nothing, so the info's properties receive Nothing for NULL columns.
        Return If(IsDBNull(Row(Column)), Nothing, Row(Column))
    End Function
#End Region

End Class
End Namespace
