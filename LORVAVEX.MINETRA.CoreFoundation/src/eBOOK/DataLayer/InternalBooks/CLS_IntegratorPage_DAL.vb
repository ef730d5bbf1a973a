Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports PageField = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_IntegratorPage_Info.FieldNames

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' The integrator's pages, rows of the book eIntegratorPage (one per page, NUM_DOC) with their
''' field relations in its detail table (joined by RowId); columns named as PageField.
''' </summary>
Public Class CLS_IntegratorPage_DAL
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Book name passed to CLS_MAESTRA for both the header table (through RegisteredHeaderTable)
    ''' and the detail table, so changing it points every read and write of this class at another
    ''' book.
    ''' </summary>
    Public Const BookName As String = "eIntegratorPage"

    ''' <summary>
    ''' The pages of an integrator configuration, in their order.
    ''' </summary>
    Public Function GetPages(ByVal ConfigurationKey As String) As List(Of CLS_IntegratorPage_Info)
        ' A new CLS_MAESTRA per call, bound to this object's ConnectionString, so table names are
        ' resolved against the same database the queries then run on.
        Dim Maestra As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
        ' Throws before any query when the book has no header table, so a badly defined book
        ' raises an error instead of returning an empty list.
        Dim HeaderTable As String = RegisteredHeaderTable(Maestra)
        ' Resolved once and reused for every page's detail query below.
        Dim DetailTable As String = Maestra.GetDetailTableName(BookName)

        ' Filled in the order the query returns rows, so pages come back sorted by OrderIndex.
        Dim Pages As New List(Of CLS_IntegratorPage_Info)
        ' Table and column names cannot be SQL parameters, so they are formatted into the text and
        ' only the key goes as @Key. A Nothing key is sent as an empty string, so it matches rows
        ' whose key is empty, not rows whose key is NULL.
        For Each Row As DataRow In ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE {1} = @Key ORDER BY {2}", HeaderTable, PageField.ConfigurationKey,
                                                                  PageField.OrderIndex), {"@Key"}, {If(ConfigurationKey, String.Empty)}).Rows
            ' Id is the only header column read without a DBNull check, and CInt on DBNull throws,
            ' so every header row must carry an Id.
            Dim Page As New CLS_IntegratorPage_Info With {.Id = CInt(Row(PageField.Id))}
            ' Each optional column is copied only when it is not DBNull, so a NULL column leaves
            ' that property at the default CLS_IntegratorPage_Info gives it.
            With Page
                If Not IsDBNull(Row(PageField.ConfigurationKey)) Then .ConfigurationKey = Row(PageField.ConfigurationKey)
                If Not IsDBNull(Row(PageField.Name)) Then .Name = Row(PageField.Name)
                If Not IsDBNull(Row(PageField.Description)) Then .Description = Row(PageField.Description)
                If Not IsDBNull(Row(PageField.RelationType)) Then .RelationType = Row(PageField.RelationType)
                If Not IsDBNull(Row(PageField.OrderIndex)) Then .OrderIndex = Row(PageField.OrderIndex)
                If Not IsDBNull(Row(PageField.PageType)) Then .PageType = Row(PageField.PageType)
                If Not IsDBNull(Row(PageField.BookName)) Then .BookName = Row(PageField.BookName)
                If Not IsDBNull(Row(PageField.ViewKey)) Then .ViewKey = Row(PageField.ViewKey)
                If Not IsDBNull(Row(PageField.ReportKey)) Then .ReportKey = Row(PageField.ReportKey)
            End With
            ' A page whose RowId is NULL gets no field relations, because RowId is the only link
            ' between the header and the detail table.
            If Not IsDBNull(Row("RowId")) Then
                ' One more query per page, so N pages with a RowId cost N+1 round trips: 3 pages
                ' give 4 queries. The RowId value is passed as a parameter straight from the
                ' header row, and relations come back ordered by their detail Id.
                For Each Detail As DataRow In ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE RowId = @RowId ORDER BY {1}", DetailTable,
                                                                             PageField.Details.Id), {"@RowId"}, {Row("RowId")}).Rows
                    ' The detail Id goes through CInt and so must not be NULL. Both names go
                    ' through ToString, so a NULL name arrives as DBNull's string form rather than
                    ' Nothing.
                    Page.FieldsRelations.Add(New CLS_IntegratorPage_Info.CLS_FieldRelation_Info With {.Id = CInt(Detail(PageField.Details.Id)),
                        .ParentFieldName = Detail(PageField.Details.ParentFieldName).ToString, .FieldName = Detail(PageField.Details.FieldName).ToString})
                Next
            End If
            ' Added only after its relations are loaded, so each returned page is complete.
            Pages.Add(Page)
        Next
        ' An empty list, not Nothing, when no row matches the key.
        Return Pages
    End Function

    ''' <summary>
    ''' Adds a page to its integrator configuration, with its field relations; returns its Id.
    ''' </summary>
    Public Function Insert(ByVal Page As CLS_IntegratorPage_Info) As Integer
        ' The same header-table lookup as GetPages, so nothing is written when the book has no
        ' header table.
        Dim Maestra As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
        Dim HeaderTable As String = RegisteredHeaderTable(Maestra)
        ' One new Guid ties the header row to every detail row written below. GetPages later finds
        ' the relations through this same RowId.
        Dim RowId As Guid = Guid.NewGuid()
        ' Names and values pair up by position, and each value passes through CLS_FieldRows.ToDb
        ' first. A new column must be added at the same place in both arrays. InsertRow's result
        ' becomes Page.Id.
        Page.Id = InsertRow(HeaderTable, {"RowId", PageField.ConfigurationKey, PageField.Name, PageField.Description, PageField.RelationType, PageField.OrderIndex, PageField.PageType,
                            PageField.BookName, PageField.ViewKey, PageField.ReportKey},
                            {RowId, Page.ConfigurationKey, Page.Name, Page.Description, Page.RelationType, Page.OrderIndex, Page.PageType, Page.BookName, Page.ViewKey, Page.ReportKey}.Select(AddressOf CLS_FieldRows.ToDb).ToArray())
        ' Relations are written after the header, one at a time in list order. An empty
        ' FieldsRelations writes no detail row.
        For Each Relation As CLS_IntegratorPage_Info.CLS_FieldRelation_Info In Page.FieldsRelations
            ' Each detail row carries the shared RowId, and the relation's own Id is set from
            ' InsertRow's result.
            Relation.Id = InsertRow(Maestra.GetDetailTableName(BookName), {"RowId", PageField.Details.ParentFieldName, PageField.Details.FieldName},
                                    {RowId, Relation.ParentFieldName, Relation.FieldName}.Select(AddressOf CLS_FieldRows.ToDb).ToArray())
        Next
        ' The same value just stored in Page.Id.
        Return Page.Id
    End Function

    ''' <summary>
    ''' The book's header table; an exception when the book has none.
    ''' </summary>
    Private Shared Function RegisteredHeaderTable(ByVal Maestra As CLS_MAESTRA) As String
        Dim HeaderTable As String = Maestra.GetHeaderTableName(BookName)
        ' A null, empty or whitespace-only name counts as no header table. The book name fills
        ' NotHeaderInBook's {0}.
        If String.IsNullOrWhiteSpace(HeaderTable) Then Throw New Exception(String.Format(VariablesExcepciones.NotHeaderInBook, BookName))
        ' Returned without brackets; the SQL texts in GetPages and Insert add them where needed.
        Return HeaderTable
    End Function

End Class
End Namespace
