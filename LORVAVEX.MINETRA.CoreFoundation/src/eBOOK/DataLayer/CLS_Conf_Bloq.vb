Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' The book registry, CONF_BLOQ: one row per book, its columns named as CLS_BookInfo's properties.
''' A book is never removed; DeleteLogic makes it inactive, and inactive books are not found by name.
''' </summary>
Public Class CLS_Conf_Bloq
    Inherits CLS_BaseDataObject

#Region "Variables"
    ''' <summary>
    ''' Insert, Update, GetValues and GetBooks all walk this list in the same order, so each entry
    ''' must be both a CONF_BLOQ column and a CLS_BookInfo property of the same name. Id is not in
    ''' it: the table assigns it on insert, and GetBooks reads it on its own.
    ''' </summary>
    Private Shared ReadOnly Columns As String() = {"Name", "Description", "TemplateId", "CreateDate", "CloseDate", "InitialFolio", "ActualFolio", "Status",
        "LastUser", "LastModification", "Report1", "Position", "isMonthlyBook", "Report2", "OptionalProcess", "OptionalParameters", "MandatoryProcess",
        "MandatoryParameters", "IsVirtualBook", "IsWorkSpace", "IsInternalBook", "IsExcelBook", "PartialName1", "PartialName2", "PartialName3",
        "PartialName4", "PartialName5", "TaskList1", "TaskList2", "Folder", "HeaderTableName", "DetailTableName",
        CLS_BookInfo.FieldName.IsForModule, CLS_BookInfo.FieldName.ModuleName, CLS_BookInfo.FieldName.IdObjetoObligatorio, "projectId", "sobrenombre"}
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' When set, the registry is read on this transaction's connection.
    ''' </summary>
    Public Property Transaction As CLS_SqlCommandWithTransaction
#End Region

#Region "Constructor"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A Nothing or empty string keeps the connection string the base object starts with, so New
    ''' CLS_Conf_Bloq("") reads the same database as New CLS_Conf_Bloq().
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String)
        If Not String.IsNullOrEmpty(ConnectionString) Then Me.ConnectionString = ConnectionString
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Finds a book by Id whatever its Status, so inactive books are returned too; Nothing when the
    ''' Id is not there.
    ''' </summary>
    Public Function GetBook(ByVal BookId As Integer) As CLS_BookInfo
        Return GetBooks(Query("SELECT * FROM CONF_BLOQ WHERE Id = @Id", {"@Id"}, {BookId})).FirstOrDefault()
    End Function

    Public Function GetBook(ByVal BookName As String) As CLS_BookInfo
        ' A Nothing name becomes an empty string and the name is trimmed, so " Ventas " looks for
        ' "Ventas"; only an active book is returned.
        Return GetBooks(Query("SELECT * FROM CONF_BLOQ WHERE Name = @Name AND Status = @Status", {"@Name", "@Status"}, {If(BookName, String.Empty).Trim, CInt(CLS_BookInfo.eStatus.Active)})).FirstOrDefault()
    End Function

    ''' <summary>
    ''' 0 when no active book has this name.
    ''' </summary>
    Public Function GetBookId(ByVal BookName As String) As Integer
        Dim Book As CLS_BookInfo = GetBook(BookName)
        Return If(Book Is Nothing, 0, Book.Id)
    End Function

    Public Function GetBookId(ByVal BookName As String, ByVal ConnectionString As String) As Integer
        ' Looks in a new registry object, so an empty ConnectionString falls back to the default
        ' database rather than this object's, and this object's Transaction is not used.
        Return New CLS_Conf_Bloq(ConnectionString).GetBookId(BookName)
    End Function

    ''' <summary>
    ''' Returns the new book's id.
    ''' </summary>
    Public Function Insert(ByVal Book As CLS_BookInfo) As Integer
        ' The values go in Columns order; Book.Id is not written.
        Return InsertRow("CONF_BLOQ", Columns, GetValues(Book))
    End Function

    Public Function Update(ByVal Book As CLS_BookInfo) As Integer
        ' Every column in Columns is written, so a property left as Nothing is stored as NULL;
        ' Book.Id picks the row.
        Return UpdateRow("CONF_BLOQ", "Id", Book.Id, Columns, GetValues(Book))
    End Function

    Public Function DeleteLogic(ByVal BookId As Integer) As Integer
        ' Returns the count ExecuteNonQuery reports, which is 0 for an unknown Id.
        Return ExecuteNonQuery("UPDATE CONF_BLOQ SET Status = @Status WHERE Id = @Id", {"@Status", "@Id"}, {CInt(CLS_BookInfo.eStatus.Inactive), BookId})
    End Function

    ''' <summary>
    ''' Active books matching the Id, Name, TemplateId and ModuleName that the criteria set.
    ''' </summary>
    Public Function FindBy(ByVal Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        Return GetBooks(Search("*", Book))
    End Function

    ''' <summary>
    ''' As FindBy, with only Id, Name and Description filled.
    ''' </summary>
    Public Function SimpleHelp_FindBy(ByVal Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        ' Builds the objects by hand, because GetBooks reads every column in Columns and this
        ' query selects only three.
        Return (From Row As DataRow In Search("Id, Name, Description", Book).Rows
                Select New CLS_BookInfo With {.Id = CInt(Row("Id")), .Name = Row("Name").ToString, .Description = Row("Description").ToString}).ToList()
    End Function

    Public Function GetBookSimpleReport() As DataTable
        ' Lists every book, inactive ones included, in Id order.
        Return Query("SELECT Id, Name, Description, TemplateId, HeaderTableName, DetailTableName, Status FROM CONF_BLOQ ORDER BY Id", Nothing, Nothing)
    End Function

    ''' <summary>
    ''' The active books (Id, Name, Description); an empty ConnectionString reads this object's database.
    ''' </summary>
    Public Function GetSimpleHelpTable(ByVal ConnectionString As String) As DataTable
        ' With an empty string the query runs on this object and uses its Transaction. Any other
        ' string gets a new registry that has no Transaction.
        Dim Registry As CLS_Conf_Bloq = If(String.IsNullOrEmpty(ConnectionString), Me, New CLS_Conf_Bloq(ConnectionString))
        Return Registry.Query("SELECT Id, Name, Description FROM CONF_BLOQ WHERE Status = @Status ORDER BY Name", {"@Status"}, {CInt(CLS_BookInfo.eStatus.Active)})
    End Function

    ''' <summary>
    ''' The active books made with this template.
    ''' </summary>
    Public Function GetSimpleHelpTable(ByVal TemplateId As Integer) As DataTable
        Return Query("SELECT Id, Name, Description FROM CONF_BLOQ WHERE Status = @Status AND TemplateId = @TemplateId ORDER BY Name", {"@Status", "@TemplateId"}, {CInt(CLS_BookInfo.eStatus.Active), TemplateId})
    End Function

    ''' <summary>
    ''' The number of the first document of the book's header table that the filter (SQL text)
    ''' selects; 0 when none does.
    ''' </summary>
    Public Function GetNumDocFromFilter(ByVal BookId As Integer, ByVal FilterString As String) As Integer
        Dim Result As DataTable = Query(String.Format("SELECT NUM_DOC FROM [{0}] WHERE {1} ORDER BY NUM_DOC", GetHeaderTableName(BookId, Me.ConnectionString), FilterString), Nothing, Nothing)
        ' Rows are sorted by NUM_DOC, so the smallest matching document number is returned.
        Return If(Result.Rows.Count = 0, 0, CInt(Result.Rows(0)("NUM_DOC")))
    End Function
#End Region

#Region "Métodos privados"
    Private Function Search(ByVal SelectList As String, ByVal Book As CLS_BookInfo) As DataTable
        ' The three lists are kept in step: each criterion adds its text, its parameter name and
        ' its value together. The active status is always the first filter.
        Dim Criteria As New List(Of String) From {"Status = @Status"}
        Dim Names As New List(Of String) From {"@Status"}
        Dim Values As New List(Of Object) From {CInt(CLS_BookInfo.eStatus.Active)}
        Dim Add = Sub(Column As String, Value As Object)
                      ' The parameter is named after its column, so Add("Name", x) adds "Name =
                      ' @Name".
                      Criteria.Add(Column & " = @" & Column)
                      Names.Add("@" & Column)
                      Values.Add(Value)
                  End Sub
        ' A zero or empty criterion adds no filter. For example, Name "Ventas" with TemplateId 3
        ' gives WHERE Status = @Status AND Name = @Name AND TemplateId = @TemplateId.
        If Book.Id <> 0 Then Add("Id", Book.Id)
        If Not String.IsNullOrEmpty(Book.Name) Then Add("Name", Book.Name)
        If Book.TemplateId <> 0 Then Add("TemplateId", Book.TemplateId)
        If Not String.IsNullOrEmpty(Book.ModuleName) Then Add(CLS_BookInfo.FieldName.ModuleName, Book.ModuleName)
        Return Query("SELECT " & SelectList & " FROM CONF_BLOQ WHERE " & String.Join(" AND ", Criteria) & " ORDER BY Id", Names.ToArray, Values.ToArray)
    End Function

    ''' <summary>
    ''' On the transaction's connection when one is set.
    ''' </summary>
    Private Function Query(ByVal Sql As String, ByVal Names As String(), ByVal Values As Object()) As DataTable
        ' With no Transaction the query runs through the base object on ConnectionString.
        If Transaction Is Nothing Then Return ExecuteDatatable(Sql, Names, Values)
        Return Transaction.ExecuteDatatable(Sql, Names, Values)
    End Function

    Private Shared Function GetValues(ByVal Book As CLS_BookInfo) As Object()
        Return Columns.Select(Function(Column) As Object
                                  Dim Value As Object = CallByName(Book, Column, CallType.Get)
                                  ' The status enum is stored as its integer value, and a Nothing
                                  ' property is sent as DBNull.
                                  If TypeOf Value Is CLS_BookInfo.eStatus Then Return CInt(Value)
                                  Return If(Value, DBNull.Value)
                              End Function).ToArray()
    End Function

    Private Shared Function GetBooks(ByVal Table As DataTable) As List(Of CLS_BookInfo)
        Dim Books As New List(Of CLS_BookInfo)
        For Each Row As DataRow In Table.Rows
            ' Id is set first because it is not in Columns.
            Dim Book As New CLS_BookInfo With {.Id = CInt(Row("Id"))}
            For Each Column As String In Columns
                ' NULL columns are skipped, so those properties keep their CLS_BookInfo defaults.
                ' The callers select *, which gives every column that the loop reads by name.
                If Not IsDBNull(Row(Column)) Then CallByName(Book, Column, CallType.Set, Row(Column))
            Next
            Books.Add(Book)
        Next
        Return Books
    End Function
#End Region

End Class
End Namespace
