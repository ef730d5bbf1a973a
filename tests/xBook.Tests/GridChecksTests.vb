Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation

''' <summary>
''' The grid checks of the measurements (xBook.Measurements) and of the fixed assets' accounting books
''' (xBook.FixedAssets) on a grid the test fills, the current row being the last one. Their labels are hidden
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

    ''' <summary>
    ''' Registers a book of this name whose document 1 holds these header values (text columns, no
    ''' lines) and gives its Id.
    ''' </summary>
    Friend Shared Function NewBook(Nombre As String, Columnas As String(), Valores As String()) As Integer
        Dim Base = FuncionesTests.Datos()
        Dim Tabla As String = "GC_" & Guid.NewGuid().ToString("N")
        Dim Nombres As String() = Columnas.Select(Function(c, i) "@V" & i).ToArray()
        Base.ExecuteNonQuery(String.Format("CREATE TABLE {0}_H (NUM_DOC INT, RowId INT, {1} VARCHAR(50))", Tabla, String.Join(" VARCHAR(50), ", Columnas)), Nothing, Nothing)
        Base.ExecuteNonQuery("CREATE TABLE " & Tabla & "_D (RowId INT)", Nothing, Nothing)
        Base.ExecuteNonQuery(String.Format("INSERT INTO {0}_H (NUM_DOC, RowId, {1}) VALUES (1, 1, {2})", Tabla, String.Join(", ", Columnas), String.Join(", ", Nombres)), Nombres, Valores)
        Base.ExecuteNonQuery("INSERT INTO CONF_BLOQ (Name, Status, HeaderTableName, DetailTableName) VALUES (@Nombre, 0, @Cabecera, @Detalle)", {"@Nombre", "@Cabecera", "@Detalle"}, {Nombre, Tabla & "_H", Tabla & "_D"})
        Return CInt(Base.ExecuteScalar("SELECT Id FROM CONF_BLOQ WHERE HeaderTableName = @Cabecera", {"@Cabecera"}, {Tabla & "_H"}))
    End Function

    <Fact>
    Public Sub Measurements_RejectANonPositiveBalanceAndAQuantityAboveTheTitles()
        Dim Mensajes As List(Of String) = Nothing
        Dim Saldo As DataGridView = Grid({"SLD_MED_ITE_ATE"}, {"-5"})
        Assert.False(ValidacionesTests.Valida(Nothing, Saldo, "1443289252", Mensajes))
        Assert.Equal({"Não é permitido valor menor ou igual a zero"}, Mensajes.ToArray())
        Assert.Equal(0, Saldo.CurrentRow.Cells("SLD_MED_ITE_ATE").Value)

        ' The book of the form (FormBase.cod_bok) holds the edited item's code in its document 1.
        FormBase.cod_bok = NewBook("GC_" & Guid.NewGuid().ToString("N"), {"cod_doc_ate"}, {"ITEM7"})
        Dim Columnas As String() = {"COD_EMD_ITEM_TAB", "QTD_CTR_DOC_ATE", "SLD_MED_ITE_ATE", "QTD_CTR_TIT_ATU", "QTD_DOC_ATU", "SLD_DOC_ATU"}

        Dim Medidas As DataGridView = Grid(Columnas, {"ITEM7", 30.0, 50.0, 100.0, Nothing, Nothing})
        Assert.True(ValidacionesTests.Valida(Medidas.CurrentRow, Medidas, "1443289431", Mensajes))
        Assert.Equal({30.0, 70.0}, {Medidas.CurrentRow.Cells("QTD_DOC_ATU").Value, Medidas.CurrentRow.Cells("SLD_DOC_ATU").Value})
        Medidas = Grid(Columnas, {"ITEM7", 130.0, 50.0, 100.0, Nothing, Nothing})
        Assert.False(ValidacionesTests.Valida(Medidas.CurrentRow, Medidas, "1443289431", Mensajes))
        Assert.Equal({"O quantitativo informado não pode ser maior que 100"}, Mensajes.ToArray())
        Assert.Equal(50.0, Medidas.CurrentRow.Cells("QTD_CTR_DOC_ATE").Value)
        ' Another item's row is not checked.
        Medidas = Grid(Columnas, {"ITEM8", 130.0, 50.0, 100.0, Nothing, Nothing})
        Assert.True(ValidacionesTests.Valida(Medidas.CurrentRow, Medidas, "1443289431", Mensajes))
        Assert.Null(Medidas.CurrentRow.Cells("QTD_DOC_ATU").Value)
    End Sub

    <Fact>
    Public Sub GoodsReceipt_RejectsANegativeQuantityAndOneOutsideTheRange()
        ' The receipts' book RGMBK names the entry types in its document 1.
        NewBook("RGMBK", {"TIPO_ENTRADA", "TIPO_ENTRADA_DEVOLUCION", "TIPO_ENTRADA_CAT_CLAVES"}, {"ENT", "DEV", "CAT"})
        Dim Fila = New With {.Fields = New Dictionary(Of String, String) From {{"CveDocto", "ENT"}}}
        Dim Columnas As String() = {"CantOriginal", "CantCaptura", "Cant", "CantActual", "CantMinima", "CantMaxima", "CantRecibida"}
        Dim Mensajes As List(Of String) = Nothing

        Dim Recibo As DataGridView = Grid(Columnas, {4.0, -1.0, 1.0, 10.0, 5.0, 12.0, Nothing})
        Assert.False(ValidacionesTests.Valida(Fila, Recibo, "1443289459", Mensajes))
        Assert.Equal({"Cantidad recibida no debe ser menor a 0"}, Mensajes.ToArray())
        Assert.Null(Recibo.CurrentRow.Cells("CantRecibida").Value)
        ' 10 received beyond the original 4, plus 7, passes the maximum 12: rejected, and it is not taken.
        Recibo = Grid(Columnas, {4.0, 7.0, 1.0, 10.0, 5.0, 12.0, Nothing})
        Assert.False(ValidacionesTests.Valida(Fila, Recibo, "1443289459", Mensajes))
        Assert.Equal({"Cantidad recibida no debe ser mayor a la pendiente 6 (máximo)"}, Mensajes.ToArray())
        Assert.Null(Recibo.CurrentRow.Cells("CantRecibida").Value)
    End Sub

    <Fact>
    Public Sub FixedAssets_RejectAnAccountingBookTwiceInTheGrid()
        Dim Mensajes As List(Of String) = Nothing
        Dim Libros As DataGridView = Grid({"BOOOKCodigoLibroContable", "BOOOKValorNeto"}, {"7", 10}, {"7", 20})
        Assert.False(ValidacionesTests.Valida(Nothing, Libros, "1443288534", Mensajes))
        Assert.Equal({"El libro contable 7 ya existe. Intente con otro."}, Mensajes.ToArray())
        Assert.Equal(String.Empty, Libros.CurrentRow.Cells("BOOOKCodigoLibroContable").Value)
        ' A row with no book is not checked.
        Libros = Grid({"BOOOKCodigoLibroContable", "BOOOKValorNeto"}, {"7", 10}, {"", 20})
        Assert.True(ValidacionesTests.Valida(Nothing, Libros, "1443288534", Mensajes))
        Assert.Empty(Mensajes)
        ' Nor is a new row of a grid bound to a table, whose book is still DBNull (both checks of the book).
        Dim Tabla As New Data.DataTable()
        Tabla.Columns.Add("BOOOKCodigoLibroContable")
        Tabla.Rows.Add(DBNull.Value)
        Libros = New DataGridView With {.AllowUserToAddRows = False, .BindingContext = New BindingContext(), .DataSource = Tabla}
        Libros.CurrentCell = Libros.Rows(0).Cells(0)
        For Each Validacion As String In {"1443288534", "1443289631"}
            Assert.True(ValidacionesTests.Valida(Nothing, Libros, Validacion, Mensajes))
            Assert.Empty(Mensajes)
        Next
    End Sub

End Class
