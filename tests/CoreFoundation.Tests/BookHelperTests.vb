Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks

' Report session workspaces (CLS_SessWorkSpace), the small book helpers over book header
' tables, the relational ids (CLS_IDRELACIONAL and its stored procedures), through the SQL Server
' stand-in. Alone: CLS_IDRELACIONAL reads CONN_STRING_BOOK from [GLOBAL].CONFIG, which other classes replace.
<Collection("Sin paralelo")>
Public Class BookHelperTests

    ''' <summary>
    ''' Runs raw SQL against the system database to prepare tables and to read results directly.
    ''' </summary>
    Private ReadOnly Data As New CLS_BaseDataObject()

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        Data.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
    End Sub

    ''' <summary>
    ''' The active book of this name, its header table a new table with these columns; returns the table.
    ''' </summary>
    Private Function NewBook(ByVal Name As String, ByVal Columns As String) As String
        Dim Table As String = "T" & Guid.NewGuid().ToString("N")
        ' Every earlier book of this name gets Status = 1 before the new one is inserted, so the
        ' helpers read the table created here.
        Data.ExecuteNonQuery("UPDATE CONF_BLOQ SET Status = 1 WHERE Name = @Name", {"@Name"}, {Name})
        ' A GUID makes each header table name unique, so each call creates a new table.
        Data.ExecuteNonQuery("CREATE TABLE " & Table & " (" & Columns & ")", Nothing, Nothing)
        Call New CLS_Conf_Bloq().Insert(New CLS_BookInfo With {.Name = Name, .HeaderTableName = Table})
        Return Table
    End Function

    <Fact>
    Public Sub WorkspaceIsInsertedLoadedUpdatedAndFound()
        Dim User As String = Guid.NewGuid().ToString("N").Substring(0, 10)
        ' A Chain of 2001 characters is longer than one 2000-character piece, so it must be split
        ' on insert and rejoined intact on read.
        Dim Chain As String = New String("a"c, 2000) & "b"
        Dim Id As Integer = New CLS_SessWorkSpace With {.WsReport_Id = 7, .User_Ini = User, .Chain = Chain, .SqlStatement = "SELECT 'x'"}.Insert()
        Assert.True(Id > 0)

        Dim Loaded As New CLS_SessWorkSpace(Id)
        Assert.Equal(Id, Loaded.Id)
        Loaded.Filter_Selection = "Activos"
        ' Update returns the same Id it updated.
        Assert.Equal(Id, Loaded.Update())

        Dim Found As CLS_SessWorkSpace = CLS_SessWorkSpace.FindBy(New CLS_SessWorkSpace With {.User_Ini = User}).Single()
        Assert.Equal(Id, Found.Id)
        Assert.Equal("Activos", Found.Filter_Selection)
        Assert.Equal(Chain, Found.Chain)
        Assert.Equal("SELECT 'x'", Found.SqlStatement)
        ' FindBy can also match on Id alone.
        Assert.Equal(User, CLS_SessWorkSpace.FindBy(New CLS_SessWorkSpace With {.Id = Id}).Single().User_Ini)
        ' A space that ends a 2000-character piece is kept.
        Dim Statement As String = New String("x"c, 1999) & " FROM T"
        ' The 1999 x's put the space at position 2000, the last character of the first piece.
        Assert.Equal(Statement, New CLS_SessWorkSpace(New CLS_SessWorkSpace With {.SqlStatement = Statement}.Insert()).SqlStatement)
    End Sub

    <Fact>
    Public Sub HelpersReadTheirBooksRows()
        Dim Cuentas As String = NewBook(CLS_TiposDeCuentaDAL.BookName, "Id INT, Descripcion NVARCHAR(50), Siglas NVARCHAR(10)")
        Data.ExecuteNonQuery("INSERT INTO " & Cuentas & " VALUES (1, 'Caja', 'CJ'), (2, 'Banco', NULL)", Nothing, Nothing)
        ' Text is Descripcion and Siglas joined by a space, so a NULL Siglas gives "Banco " with a
        ' trailing space. Rows are sorted by Value so the order is fixed.
        Assert.Equal({"Caja CJ", "Banco "}, New CLS_TiposDeCuentaDAL().GetSimpleHelpTable().Rows.Cast(Of DataRow).OrderBy(Function(r) CInt(r("Value"))).Select(Function(r) CStr(r("Text"))))

        Dim Movimientos As String = NewBook(CLS_TipoMovimientosDAL.BookName, "Id INT, Descripcion NVARCHAR(50)")
        Data.ExecuteNonQuery("INSERT INTO " & Movimientos & " VALUES (3, 'Cargo')", Nothing, Nothing)
        Dim Tipo As DataRow = New CLS_TipoMovimientosDAL().GetSimpleHelpTable().Rows.Cast(Of DataRow).Single()
        ' For a book without a Siglas column, Value is the Id and Text is the Descripcion.
        Assert.Equal({3, "Cargo"}, {CInt(Tipo("Value")), Tipo("Text")})

        Dim Integrator As New CLS_INTEGRATOR()
        Dim Documentos As String = "DOCS" & Guid.NewGuid().ToString("N")
        Data.ExecuteNonQuery("INSERT INTO " & NewBook(Documentos, "ID INT, CLAVE NVARCHAR(20)") & " VALUES (5, 'A1'), (6, 'B2')", Nothing, Nothing)
        ' GetDocumentId returns the ID of the row that matches the condition: 6 for CLAVE = 'B2'.
        Assert.Equal(6, Integrator.GetDocumentId(Documentos, "CLAVE = 'B2'"))

        Dim Relacion As String = "REL" & Guid.NewGuid().ToString("N")
        Dim Valores As String = NewBook(Relacion, "CDDCTO NVARCHAR(20), VALOR NVARCHAR(50)")
        Data.ExecuteNonQuery("INSERT INTO " & Valores & " VALUES ('F1', 'Viejo')", Nothing, Nothing)
        Dim Campos As New DataTable
        Campos.Columns.Add("FLD_ID") : Campos.Columns.Add("TEXT_VALUE") : Campos.Columns.Add("VALUE")
        Campos.Rows.Add("F1", "Nuevo", "1")
        Campos.Rows.Add("F2", "O'Brien", "2")
        ' F1 already has a row with 'Viejo', and F2 has none.
        Integrator.SaveRelationalFieldValue(Relacion, Campos)
        ' F1 keeps its old value while F2 is inserted with its TEXT_VALUE, the quote in O'Brien
        ' intact.
        Assert.Equal({"F1 Viejo", "F2 O'Brien"}, Data.ExecuteDatatable("SELECT CDDCTO + ' ' + VALOR AS Fila FROM " & Valores & " ORDER BY CDDCTO", Nothing, Nothing).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Fila"))))
    End Sub

    <Fact>
    Public Sub RelationalIdsAreSavedAndUpdated()
        ' Sets the book connection string to the test database before the relational id calls.
        LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_BOOK = Data.ConnectionString
        ' A hash of a new GUID serves as the book key, so rows from earlier runs don't match.
        Dim Book As Integer = Guid.NewGuid().GetHashCode()
        CLS_IDRELACIONAL.GUARDAR_(Book, 7)
        CLS_IDRELACIONAL.GUARDAR_(Book, 8)
        CLS_IDRELACIONAL.ACTUALIZAR_(Book, 7, 3)
        Dim Rows As DataTable = Data.ExecuteDatatable("SELECT NUM_DOC, CVE_ENC FROM ID_RELACION_BLOQ_DOCTO WHERE CVE_BLOQ = @Book ORDER BY NUM_DOC", {"@Book"}, {Book})
        ' ACTUALIZAR_ set CVE_ENC to 3 for document 7 only. Document 8 has no value, so it reads
        ' back as "8:".
        Assert.Equal({"7:3", "8:"}, Rows.Rows.Cast(Of DataRow).Select(Function(r) r("NUM_DOC").ToString() & ":" & r("CVE_ENC").ToString()))
    End Sub

End Class

''' <summary>
''' With DisableParallelization set, the classes in this collection run while no other test
''' collection is running.
''' </summary>
<CollectionDefinition("Sin paralelo", DisableParallelization:=True)>
Public Class SinParaleloCollection
End Class
