Imports System.Windows.Forms
Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' X3: the grid checks of the measurements (xBook.7) and of the fixed assets' accounting books
''' (xBook.15) on a grid the test fills, the current row being the last one. Their labels are hidden
''' strings: each is reached by the text the ResourceStrings stand-in gives its key.
''' </summary>
Public Class GridChecksTests

    Private Shared Function Grid(Columnas As String(), ParamArray Filas As Object()()) As DataGridView
        Dim Rejilla As New DataGridView With {.AllowUserToAddRows = False}
        For Each Columna As String In Columnas
            Rejilla.Columns.Add(Columna, Columna)
        Next
        For Each Fila As Object() In Filas
            Rejilla.Rows.Add(Fila)
        Next
        Rejilla.CurrentCell = Rejilla.Rows(Rejilla.Rows.Count - 1).Cells(0)
        Return Rejilla
    End Function

    Private Shared Function Valida(Book As Object, sender As Object, Validacion As String, ByRef Mensajes As List(Of String)) As Boolean
        Using Cajas As New MessageBoxes()
            Valida = xBook.Validacion_Avanzada_(Book, sender, Validacion)
            Mensajes = Cajas.Texts
        End Using
    End Function

    <Fact>
    Public Sub Measurements_RejectANonPositiveBalanceAndAQuantityAboveTheTitles()
        Dim Mensajes As List(Of String) = Nothing
        Dim Saldo As DataGridView = Grid({"SLD_MED_ITE_ATE"}, {"-5"})
        Assert.False(Valida(Nothing, Saldo, "1443289252", Mensajes))
        Assert.Equal({"Não é permitido valor menor ou igual a zero"}, Mensajes.ToArray())
        Assert.Equal(0, Saldo.CurrentRow.Cells("SLD_MED_ITE_ATE").Value)

        ' The book of the form (FormBase.cod_bok) holds the edited item's code in its document 1.
        ValidacionesTests.UseShippedConfig()
        Dim Conexion As String = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
        Dim Nombre As String = "X3_" & Guid.NewGuid().ToString("N")
        SqlHelper.ExecuteNonQuery("CREATE TABLE " & Nombre & "_H (NUM_DOC INT, RowId INT, cod_doc_ate VARCHAR(20))", Conexion)
        SqlHelper.ExecuteNonQuery("CREATE TABLE " & Nombre & "_D (RowId INT)", Conexion)
        SqlHelper.ExecuteNonQuery("INSERT INTO " & Nombre & "_H (NUM_DOC, RowId, cod_doc_ate) VALUES (1, 1, 'ITEM7')", Conexion)
        SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO CONF_BLOQ (Name, Status, HeaderTableName, DetailTableName) VALUES ('{0}', 0, '{0}_H', '{0}_D')", Nombre), Conexion)
        FormBase.cod_bok = CInt(SqlHelper.ExecuteScalar("SELECT Id FROM CONF_BLOQ WHERE Name = '" & Nombre & "'", Conexion))
        Dim Columnas As String() = {"COD_EMD_ITEM_TAB", "QTD_CTR_DOC_ATE", "SLD_MED_ITE_ATE", "QTD_CTR_TIT_ATU", "QTD_DOC_ATU", "SLD_DOC_ATU"}

        Dim Medidas As DataGridView = Grid(Columnas, {"ITEM7", 30.0, 50.0, 100.0, Nothing, Nothing})
        Assert.True(Valida(Medidas.CurrentRow, Medidas, "1443289431", Mensajes))
        Assert.Equal({30.0, 70.0}, {Medidas.CurrentRow.Cells("QTD_DOC_ATU").Value, Medidas.CurrentRow.Cells("SLD_DOC_ATU").Value})
        Medidas = Grid(Columnas, {"ITEM7", 130.0, 50.0, 100.0, Nothing, Nothing})
        Assert.False(Valida(Medidas.CurrentRow, Medidas, "1443289431", Mensajes))
        Assert.Equal({"O quantitativo informado não pode ser maior que 100"}, Mensajes.ToArray())
        Assert.Equal(50.0, Medidas.CurrentRow.Cells("QTD_CTR_DOC_ATE").Value)
        ' Another item's row is not checked.
        Medidas = Grid(Columnas, {"ITEM8", 130.0, 50.0, 100.0, Nothing, Nothing})
        Assert.True(Valida(Medidas.CurrentRow, Medidas, "1443289431", Mensajes))
        Assert.Null(Medidas.CurrentRow.Cells("QTD_DOC_ATU").Value)
    End Sub

    <Fact>
    Public Sub FixedAssets_RejectAnAccountingBookTwiceInTheGrid()
        Dim Mensajes As List(Of String) = Nothing
        Dim Libros As DataGridView = Grid({"BOOOKCodigoLibroContable", "BOOOKValorNeto"}, {"7", 10}, {"7", 20})
        Assert.False(Valida(Nothing, Libros, "1443288534", Mensajes))
        Assert.Equal({"El libro contable 7 ya existe. Intente con otro."}, Mensajes.ToArray())
        Assert.Equal(String.Empty, Libros.CurrentRow.Cells("BOOOKCodigoLibroContable").Value)
        ' A row with no book is not checked.
        Libros = Grid({"BOOOKCodigoLibroContable", "BOOOKValorNeto"}, {"7", 10}, {"", 20})
        Assert.True(Valida(Nothing, Libros, "1443288534", Mensajes))
        Assert.Empty(Mensajes)
    End Sub

End Class
