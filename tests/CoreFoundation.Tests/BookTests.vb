Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports DAL = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Datasets

' The book classes and xBook's book document: books, templates, views, a book's header and detail
' rows, through the book registry, the book tables and the SQL Server stand-in. The session user (gUsuario) is shared with UserTests.
' SqlHelper.CHKConnections is shared too: while a test holds a transaction there, no other test runs.
<Collection("gUsuario")>
Public Class BookTests

    ''' <summary>
    ''' Raw SQL helper that seeds and reads the book tables directly, so the assertions check what
    ''' reached the database rather than what the book classes report.
    ''' </summary>
    Private ReadOnly Data As New CLS_BaseDataObject()

    Public Sub New()
        ' xUnit builds a new instance for every test, so the configuration and session user below
        ' are reset before each test.
        CLS_BaseDataObjectTests.UseShippedConfig()
        Data.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
        ' The stamp assertions further down expect "LIBROS" in UpdateBy and EntryBy, so this login
        ' must match them.
        LORVAVEX.EVRERA.GLOBAL.gUsuario = New LORVAVEX.EVRERA.Classes.CLS_ELEMENTO With {.Login = "LIBROS"}
    End Sub

    ''' <summary>
    ''' A registered book with its tables and one header row per name given; returns the book.
    ''' </summary>
    Private Function NewBook(ParamArray Documents As String()) As CLS_BookInfo
        Dim Registry As New DAL.CLS_Conf_Bloq()
        ' The first 12 of the GUID's 32 hex digits make the book name unique, so repeated runs on
        ' the same database do not collide; Insert returns the new registry id.
        Dim Id As Integer = Registry.Insert(New CLS_BookInfo With {.Name = "LIBRO" & Guid.NewGuid().ToString("N").Substring(0, 12)})
        ' The book's header and detail tables are named from this id (BOOK_H_{Id}, BOOK_D_{Id}),
        ' and the inserts below need them to exist.
        Assert.True(New DAL.CLS_MAESTRA().CreateBookTablesOnlyFixedFields(Id))
        For Each Document As String In Documents
            ' Rows are seeded as valid and not erased. NUM_DOC is not given here, so the table
            ' fills it, and the document test reads it back from the row.
            Data.ExecuteNonQuery(String.Format("INSERT INTO BOOK_H_{0} (RowId, IdBook, Valid, Erased, ShowedName) VALUES (NEWID(), {0}, 1, 0, @Name)", Id), {"@Name"}, {Document})
        Next
        ' The book is read back from the registry so the caller gets what was stored, not only the
        ' name passed in.
        Return Registry.GetBook(Id)
    End Function

    Private Function Header(ByVal Book As CLS_BookInfo, ByVal ShowedName As String) As DataRow
        ' SingleOrDefault gives Nothing when no row has the name and throws when several do, so
        ' each name must stay unique within one book.
        Return Data.ExecuteDatatable(String.Format("SELECT * FROM BOOK_H_{0} WHERE ShowedName = @Name", Book.Id), {"@Name"}, {ShowedName}).Rows.Cast(Of DataRow).SingleOrDefault()
    End Function

    <Fact>
    Public Sub BookDatasetSavesItsFilteredRowsStampedAndDeletesLogically()
        Dim Book As CLS_BookInfo = NewBook("A", "B")
        ' The filter limits the load to row "A", so "B" is not in the table that Update writes
        ' back.
        Dim Dataset As New CLS_BookDataset(Book.Name, "ShowedName = 'A'")
        Assert.Equal("A", Dataset.HeaderTable.Rows.Cast(Of DataRow).Single()("ShowedName"))
        Dataset.HeaderTable.Rows(0)("ShowedName") = "A2"
        Dim Added As DataRow = Dataset.HeaderTable.NewRow()
        Added("ShowedName") = "C"
        Dataset.HeaderTable.Rows.Add(Added)
        ' One changed row and one added row are written by a single Update.
        Dataset.Update()

        ' The changed row must carry the session login and an update date that the test never set.
        Assert.Equal("LIBROS", Header(Book, "A2")("UpdateBy"))
        Assert.False(IsDBNull(Header(Book, "A2")("UpdateOn")))
        ' The added row never had EntryBy, IdBook or RowId set, so Update must fill all three for
        ' these asserts to pass.
        Dim Inserted As DataRow = Header(Book, "C")
        Assert.Equal("LIBROS", Inserted("EntryBy"))
        Assert.Equal(Book.Id, CInt(Inserted("IdBook")))
        Assert.False(IsDBNull(Inserted("RowId")))

        Dataset = New CLS_BookDataset(Book.Name, "ShowedName = 'B'")
        Dataset.HeaderTable.Rows(0).Delete()
        ' Deleting a loaded row is expected to mark it Erased, not remove it.
        Dataset.Update()
        Assert.True(CBool(Header(Book, "B")("Erased")))
        ' The count is 3 (A2, the erased B and C); a physical delete would leave 2.
        Assert.Equal(3, CInt(Data.ExecuteScalar("SELECT COUNT(*) FROM BOOK_H_" & Book.Id, Nothing, Nothing)))
    End Sub

    <Fact>
    Public Sub BookDatasetUpdateJoinsTheOpenSqlHelperTransaction()
        Dim Book As CLS_BookInfo = NewBook("A")
        ' The shared CHKConnections map is keyed by connection string. Registering this open
        ' connection and transaction there is what Update is expected to pick up.
        Using Connection As New SqlConnection(Data.ConnectionString)
            Connection.Open()
            Dim Transaction As SqlTransaction = Connection.BeginTransaction()
            SqlHelper.CHKConnections = New Dictionary(Of String, Tuple(Of SqlConnection, SqlTransaction)) From {{Data.ConnectionString, Tuple.Create(Connection, Transaction)}}
            Try
                Dim Dataset As New CLS_BookDataset(Book.Name, "ShowedName = 'A'")
                Dataset.HeaderTable.Rows(0)("ShowedName") = "A2"
                Dataset.Update()
                ' Reading inside the same transaction shows the change that Update made through
                ' it.
                Dim Inside As New SqlCommand("SELECT COUNT(*) FROM BOOK_H_" & Book.Id & " WHERE ShowedName = 'A2'", Connection, Transaction)
                Assert.Equal(1, CInt(Inside.ExecuteScalar()))
                Transaction.Rollback()
            Finally
                ' This is cleared in Finally so later tests do not find a rolled-back transaction
                ' on a disposed connection.
                SqlHelper.CHKConnections = Nothing
            End Try
        End Using
        ' After the rollback "A" is back, which holds only if Update wrote through the registered
        ' transaction.
        Assert.NotNull(Header(Book, "A"))
    End Sub

    <Fact>
    Public Sub BookDocumentLoadsTheHeaderAndDetailOfItsNumber()
        Dim Book As CLS_BookInfo = NewBook("A", "B")
        Dim First As DataRow = Header(Book, "A")
        ' Two detail rows share A's RowId and one carries B's, so loading A's document should
        ' return exactly two detail rows.
        For Each RowId As Object In {First("RowId"), First("RowId"), Header(Book, "B")("RowId")}
            Data.ExecuteNonQuery(String.Format("INSERT INTO BOOK_D_{0} (RowId, IdBook, Valid, deleted) VALUES (@RowId, {0}, 1, 0)", Book.Id), {"@RowId"}, {RowId})
        Next
        Dim Document As New CLS_Book_Document(New DAL.CLS_Conf_Bloq().GetBook(Book.Name))
        ' SetNumDocto loads the header with this NUM_DOC and the detail rows linked to it by
        ' RowId.
        Document.SetNumDocto(CInt(First("NUM_DOC")))
        Assert.Equal("A", Document.dtEnc.Rows.Cast(Of DataRow).Single()("ShowedName"))
        Assert.Equal(2, Document.dtDet.Rows.Count)
        ' This number belongs to no header of the fresh two-row book. Both tables must come back
        ' empty, so the earlier load is not kept.
        Document.SetNumDocto(CInt(First("NUM_DOC")) + 100)
        Assert.Equal(0, Document.dtEnc.Rows.Count + Document.dtDet.Rows.Count)
    End Sub

    <Fact>
    Public Sub ViewIsFoundByItsCriteriaAndListedInItsBooksHelp()
        Dim Book As CLS_BookInfo = NewBook()
        Dim Name As String = "VISTA" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim Columns As String() = {"DESC_DOC", "CVE_BLOQ", "TIPO_DOC", "ESTATUS", "VERSION"}
        ' This is the only row that should match a view search for this book: it has the view
        ' type, status "A" and the name. InsertRow returns its id.
        Dim ViewId As Integer = Data.InsertRow("CE01DOCS", Columns, {Name, Book.Id, DAL.CLS_VIEW.TIPO_VISTA, "A", "1.0"})
        ' Same name and book but type 0, so view searches must leave it out.
        Data.InsertRow("CE01DOCS", Columns, {Name, Book.Id, 0, "A", "1.0"})
        ' A view of the book under another name, marked inactive "I".
        Data.InsertRow("CE01DOCS", Columns, {Name & "X", Book.Id, DAL.CLS_VIEW.TIPO_VISTA, "I", "1.0"})

        ' With only BookId set, Single passes only if both the type-0 row and the inactive row are
        ' excluded.
        Dim Found As CLS_View = CLS_View.FindBy(New CLS_View() With {.BookId = Book.Id}).Single()
        Assert.Equal(ViewId, Found.Id)
        Assert.Equal(Name, Found.Description)
        Assert.Equal("1.0", Found.Version)
        ' Setting Status to "I" selects the inactive view instead.
        Assert.Equal(Name & "X", CLS_View.FindBy(New CLS_View() With {.BookId = Book.Id, .Status = "I"}).Single().Description)
        ' The help search by description also leaves out the type-0 row that has the same name.
        Assert.Equal(ViewId, CLS_View.SimpleHelp_FindBy(New CLS_View() With {.Description = Name}).Single().Id)
        Assert.Equal(ViewId, CInt(CLS_View.GetSimpleHelpTable(Book.Id).Rows.Cast(Of DataRow).Single()("CVE_DOC")))
        Assert.Equal(ViewId, New CLS_View().GetId(Name))

        Dim FieldNotCreated As Boolean
        ' Checking an existing view's structure gives back its own id.
        Assert.Equal(ViewId, Found.VerifyTemplateStruct(Data.ConnectionString, FieldNotCreated))
        Assert.Equal(ViewId, (New CLS_View() With {.Description = Name, .BookId = Book.Id, .Version = "1.0"}).VerifyTemplateStruct(Data.ConnectionString, FieldNotCreated))
        Assert.Equal(ViewId, CLS_View.FindBy(New CLS_View() With {.BookId = Book.Id}).Single().Id)
    End Sub

    ''' <summary>
    ''' A template of this description with one text field per name given.
    ''' </summary>
    Private Shared Function NewTemplate(ByVal Description As String, ByVal Version As String, ParamArray FieldNames As String()) As CLS_Template
        ' The template has no Id yet. CreateBook and VerifyBookStruct assign one, and the tests
        ' read it back as Template.Id.
        Dim Template As New CLS_Template With {.Description = Description, .Version = Version}
        For Each Name As String In FieldNames
            ' All fields are text fields in section "E", with the field name also used as the
            ' description.
            Template.Fields.Add(New CLS_Template_Fields With {.FieldName = Name, .Description = Name, .FieldType = "Texto", .SectionType = "E"c})
        Next
        Return Template
    End Function

    Private Shared Function Unique(ByVal Prefix As String) As String
        ' A prefix plus 12 hex digits, so names from earlier runs on the same database do not
        ' match.
        Return Prefix & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    <Fact>
    Public Sub CreateBookSavesItsTemplateAndRegistryRowMakesItsTablesAndDeletesLogically()
        Dim Books As New CLS_Book()
        Dim Template As CLS_Template = NewTemplate(Unique("PLANTILLA"), "1.0", "NOMBRE")
        Template.Fields.Add(New CLS_Template_Fields With {.FieldName = "ALTA", .Description = "ALTA", .FieldType = "Fecha", .SectionType = "E"c})
        Dim Book As New CLS_BookInfo With {.Name = Unique("LIBRO")}
        ' CreateBook saves the template and its fields, registers the book and returns its id.
        Dim Id As Integer = Books.CreateBook(New CLS_BookStructure("Tests", Book, String.Empty, Template))

        Assert.Equal(Id, Books.GetBook(Book.Name).Id)
        ' The registry row is linked to the id that the save wrote back into Template.
        Assert.Equal(Template.Id, Books.GetBook(Id).TemplateId)
        Assert.Equal(Template.Description, New DAL.CLS_Template(Template.Id).Desc_Doc)
        ' The names are sorted before comparison, so the order in which fields are returned does
        ' not matter.
        Assert.Equal({"ALTA", "NOMBRE"}, CLS_Template_Fields.GetFields(Data.ConnectionString, Template.Id).Select(Function(f) f.FieldName).OrderBy(Function(n) n))
        ' The join runs only if both BOOK_H and BOOK_D exist, and a count of 0 shows they start
        ' empty.
        Assert.Equal(0, CInt(Data.ExecuteScalar(String.Format("SELECT COUNT(*) FROM BOOK_H_{0} JOIN BOOK_D_{0} ON BOOK_H_{0}.RowId = BOOK_D_{0}.RowId", Id), Nothing, Nothing)))
        ' Each template field became a column of the header table. InsertinBook fills it by name
        ' and returns the new NUM_DOC.
        Dim NumDoc As Integer = DAL.Functions.InsertinBook(Book.Name, New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("NOMBRE", "Ana", LORVAVEX.MINETRA.CoreFoundation.FieldType.Texto), New CLS_FieldValues("ALTA", New Date(2024, 3, 5), LORVAVEX.MINETRA.CoreFoundation.FieldType.Fecha)})
        Dim Document As DataRow = Data.ExecuteDatatable("SELECT NOMBRE, ALTA FROM BOOK_H_" & Id & " WHERE NUM_DOC = @NumDoc", {"@NumDoc"}, {NumDoc}).Rows(0)
        Assert.Equal("Ana", Document("NOMBRE"))
        ' The date value round-trips unchanged through its Fecha column.
        Assert.Equal(New Date(2024, 3, 5), Document("ALTA"))

        ' After a logical delete the lookup by name returns Nothing, while the lookup by id still
        ' finds the book, now Inactive.
        Books.DeleteLogic(Id)
        Assert.Null(Books.GetBook(Book.Name))
        Assert.Equal(CLS_BookInfo.eStatus.Inactive, Books.GetBook(Id).Status)
    End Sub

    <Fact>
    Public Sub VerifyBookStructCreatesOrKeepsTheBookVerifiesItsTemplateAndRefusesATemplateWithoutFields()
        Dim Books As New CLS_Book()
        Dim Name As String = Unique("LIBRO")
        Dim Description As String = Unique("PLANTILLA")
        Dim Created As Boolean
        Dim First As CLS_Template = NewTemplate(Description, "1.0", "NOMBRE")
        ' The first call for a new name creates the book and sets Created to True.
        Dim Id As Integer = Books.VerifyBookStruct(New CLS_BookInfo With {.Name = Name}, First, Created)
        Assert.True(Created)

        Dim Second As CLS_Template = NewTemplate(Description, "2.0", "NOMBRE", "CIUDAD")
        ' A second call with the same name returns the same id and sets Created to False, and it
        ' still stores the new ModuleName.
        Assert.Equal(Id, Books.VerifyBookStruct(New CLS_BookInfo With {.Name = Name, .ModuleName = "VENTAS"}, Second, Created))
        Assert.False(Created)
        Assert.Equal("VENTAS", Books.GetBook(Id).ModuleName)
        ' The same description reuses the first template: Second gets First's id instead of a new
        ' row.
        Assert.Equal(First.Id, Second.Id)
        Assert.Equal("2.0", New DAL.CLS_Template(First.Id).Version)
        Assert.Equal({"CIUDAD", "NOMBRE"}, CLS_Template_Fields.GetFields(Data.ConnectionString, First.Id).Select(Function(f) f.FieldName).OrderBy(Function(n) n))

        Assert.Throws(Of Exception)(Function() Books.VerifyBookStruct(New CLS_BookInfo With {.Name = Name & "X"}, NewTemplate(Description, "3.0"), Created))
        Assert.False(Books.ChkifBookExists(Name & "X"))
    End Sub

    <Fact>
    Public Sub TemplateWhoseFieldsFailIsStillSavedAndSaysSoButOneWithNothingToRunDoesNot()
        Dim Template As CLS_Template = NewTemplate(Unique("PLANTILLA"), "1.0")
        ' An unrecognised field type makes the field fail.
        Template.Fields.Add(New CLS_Template_Fields With {.FieldName = "X", .FieldType = "Desconocido", .SectionType = "E"c})
        Dim FieldNotCreated As Boolean
        ' The failing field does not stop the template from being saved; it only sets
        ' FieldNotCreated.
        Dim Id As Integer = Template.VerifyTemplateStruct(Data.ConnectionString, FieldNotCreated)
        Assert.True(FieldNotCreated)
        Assert.Equal(Template.Description, New DAL.CLS_Template(Id).Desc_Doc)

        Dim Plain As CLS_Template = NewTemplate(Unique("PLANTILLA"), "1.0")
        Plain.Fields.Add(New CLS_Template_Fields With {.FieldName = "SI", .FieldType = "1", .SectionType = "E"c})
        ' FieldNotCreated is still True from the earlier call. It must come back False, so each
        ' call sets the flag rather than only raising it.
        Plain.VerifyTemplateStruct(Data.ConnectionString, FieldNotCreated)
        Assert.False(FieldNotCreated)
    End Sub

    <Fact>
    Public Sub BookOfAnotherProjectIsReadOnThatProjectsMinetraDatabaseAndABooksFileIsFound()
        Dim Books As New CLS_Book()
        Dim Other As CLS_BookInfo = NewBook()
        Dim Server As New SqlConnectionStringBuilder(Data.ConnectionString)
        ' The project row points at the same server, credentials and database, so the "other
        ' project's" book is this test's own book.
        Dim ProjectId As Integer = Data.InsertRow("Corp_Projects", {"PROJECTNAME", "MINETRASERVER", "MINETRAUSER", "MINETRAPASSWORD", "MINETRADATABASE"},
                                                  {"OTRO", Server.DataSource, Server.UserID, Server.Password, Server.InitialCatalog})
        ' The "OTRO." prefix names the project, and projectId selects its Corp_Projects row.
        Dim Book As New CLS_BookInfo With {.Name = "OTRO." & Other.Name, .projectId = ProjectId}
        Dim Connection As String = Nothing
        ' Returns True for an external book, fills Book.Id from that project's database and
        ' returns its connection string through Connection.
        Assert.True(Books.CheckAndGetExternalBookData(Book, Connection, Data.ConnectionString))
        Assert.Equal(Other.Id, Book.Id)
        ' Both sides go through SqlConnectionStringBuilder, so key order and formatting do not
        ' affect the comparison.
        Assert.Equal(Server.ConnectionString, New SqlConnectionStringBuilder(Connection).ConnectionString)
        Dim Local As New CLS_BookInfo With {.Name = Other.Name}
        ' A plain name with no project is not external, so the call returns False.
        Assert.False(Books.CheckAndGetExternalBookData(Local, Connection, Data.ConnectionString))

        ' The attachment is tied to the book through ProgramSec "eBook_Book" and IdSec holding the
        ' book id.
        Data.InsertRow("FileAttach", {"FileName", "ProgramSec", "IdSec"}, {"adjuntos/contrato.pdf", "eBook_Book", Other.Id})
        ' Only the file name is returned, without its folder.
        Assert.Equal("contrato.pdf", Books.GetRelatedFileName(Other.Id))
        ' A book id with no attachment gives an empty string, not Nothing.
        Assert.Equal(String.Empty, Books.GetRelatedFileName(Other.Id + 1000))
    End Sub

    <Fact>
    Public Sub TemplatesAreFoundByTheirCriteriaAndTheirRelatedBookStructureChecked()
        Dim Description As String = Unique("PLANTILLA")
        Dim Columns As String() = {"DESC_DOC", "TIPO_DOC", "ESTATUS", "VERSION"}
        ' Two template rows share a description and differ only in version.
        Dim Old As Integer = Data.InsertRow("CE01DOCS", Columns, {Description, 0, "A", "1.0"})
        Dim Current As Integer = Data.InsertRow("CE01DOCS", Columns, {Description, 0, "A", "2.0"})

        ' Both versions match a search by description alone; they are sorted because FindBy's
        ' order is not asserted.
        Assert.Equal({Old, Current}, DAL.CLS_Template.FindBy(New DAL.CLS_Template With {.Desc_Doc = Description}).Select(Function(t) t.Cve_Doc).OrderBy(Function(i) i))
        Assert.Equal("2.0", DAL.CLS_Template.FindBy(New DAL.CLS_Template With {.Desc_Doc = Description, .Version = "2.0"}).Single().Version)
        Dim Help As DAL.CLS_Template() = DAL.CLS_Template.SimpleHelp_FindBy(New DAL.CLS_Template With {.Desc_Doc = Description})
        ' No sort is applied here, so the help result is expected in insertion order, Old before
        ' Current.
        Assert.Equal({Old, Current}, Help.Select(Function(t) t.Cve_Doc))
        Assert.Equal(Description, Help(0).Desc_Doc)
        Assert.Equal(Current, DAL.CLS_Template.SimpleHelp_FindBy(New DAL.CLS_Template With {.Desc_Doc = Description, .Version = "2.0"}).Single().Cve_Doc)

        Dim Template As New DAL.CLS_Template(Current)
        ' With no CE02PLANTILLAS row for the template, the check returns 0.
        Assert.Equal(0, Template.CheckRelatedBookStruct())
        Dim Related As Integer = Data.InsertRow("CE02PLANTILLAS", {"CVE_DOC", "CVE_BLOQ", "SECCION", "CAMPO"}, {Current, Current, Current, Current})
        ' Once a related row exists, the check returns that row's id.
        Assert.Equal(Related, Template.CheckRelatedBookStruct())
    End Sub

End Class

''' <summary>
''' With DisableParallelization, the "gUsuario" collection runs alone, so the shared session user
''' and CHKConnections are never changed by a test running at the same time.
''' </summary>
<CollectionDefinition("gUsuario", DisableParallelization:=True)>
Public Class SessionCollection
End Class
