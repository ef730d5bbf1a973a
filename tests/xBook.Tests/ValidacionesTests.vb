Imports System.Dynamic
Imports System.Windows.Forms
Imports LORVAVEX.EVRERA.BusinessLayer

''' <summary>
''' The validations by name, through Validacion_Avanzada_ as the book screens call it. A routine
''' whose label is a hidden string is reached by the text the ResourceStrings stand-in gives its key.
''' </summary>
Public Class ValidacionesTests

    ''' <summary>
    ''' The shipped configuration (Config.xml beside the tests, pointing at the SQL Server stand-in) as [GLOBAL].CONFIG.
    ''' </summary>
    Friend Shared Sub UseShippedConfig()
        ' The settings are read from the file named "Config" in the folder of the test assembly.
        ' They are put in the global only after Read returns, so if Read throws, the global keeps
        ' what it held before.
        Dim config As New CLS_Config99("Config", IO.Path.GetDirectoryName(GetType(ValidacionesTests).Assembly.Location))
        config.Read()
        LORVAVEX.EVRERA.GLOBAL.CONFIG = config
    End Sub

    ''' <summary>
    ''' A host object whose members are named by hidden-string keys: Hidden("1", "2", v) has member
    ''' "1", whose member "2" is v.
    ''' </summary>
    Friend Shared Function Hidden(ParamArray Path As Object()) As Object
        ' The path is wrapped from the inside out. For Hidden("1", "2", v): Value starts as v; at
        ' i = 1 it becomes a host whose member "2" is v; at i = 0 it becomes a host whose member
        ' "1" is that host. With a single argument the loop does not run and the value comes back
        ' as it is. With no arguments Path(-1) throws.
        Dim Value As Object = Path(Path.Length - 1)
        For i As Integer = Path.Length - 2 To 0 Step -1
            ' An ExpandoObject seen through IDictionary takes any string as a member name, so
            ' late-bound code can read numeric keys as members.
            Dim Host As IDictionary(Of String, Object) = New ExpandoObject()
            Host(CStr(Path(i))) = Value
            Value = Host
        Next
        Return Value
    End Function

    ''' <summary>
    ''' A new MessageBoxes is made for each call, so Mensajes gets only the texts of the boxes from
    ''' this call and replaces what the caller held before. Once the Using ends, the timer is
    ''' disposed and the list stops growing.
    ''' </summary>
    Friend Shared Function Valida(Book As Object, sender As Object, Validacion As String, ByRef Mensajes As List(Of String)) As Boolean
        Using Cajas As New MessageBoxes()
            Valida = xBook.Validacion_Avanzada_(Book, sender, Validacion)
            Mensajes = Cajas.Texts
        End Using
    End Function

    ''' <summary>
    ''' It is passed as the sender, and the routine reads the RFC through its TXTRFC text box.
    ''' </summary>
    Public Class RfcForm
        Public Property TXTRFC As New TextBox()
    End Class

    <Fact>
    Public Sub PersonaFisica_RFC_AcceptsOnlyA13CharacterRfcOfAPerson()
        Dim Mensajes As List(Of String) = Nothing
        ' Each case pairs an RFC with the expected result. The second differs from the first only
        ' in its fifth and sixth characters, and the third is two characters short.
        For Each Caso In {("GOMA800101AB1", True), ("GOMA801301AB1", False), ("GOM800101AB", False)}
            ' Both paths the routine reads (the length and the value) hold the same field.
            Dim Campo As IDictionary(Of String, Object) = New ExpandoObject()
            ' Campo holds two keys, and each leads through one more key to the same text.
            ' Whichever path the routine takes, it sees the case's RFC.
            Campo("1443272061") = Hidden("1443272032", Caso.Item1)
            Campo("1443274739") = Hidden("1443273517", Caso.Item1)
            ' There is no book; the nested host is the sender.
            Assert.Equal(Caso.Item2, Valida(Nothing, Hidden("1443267820", Campo), "PersonaFisica_RFC", Mensajes))
            ' A valid RFC must show no box, and an invalid one exactly this one.
            Assert.Equal(If(Caso.Item2, {}, {"Dato invalido en RFC Empresa"}), Mensajes.ToArray())
        Next
    End Sub

    <Fact>
    Public Sub ValidaCURP_ChecksTheHyphenatedRfcAndLetsAnEmptyOnePass()
        Dim Mensajes As List(Of String) = Nothing
        Dim Form As New RfcForm()
        Form.TXTRFC.Text = "GOMA-800101-AB1"
        ' Only the hyphenated form is accepted; the same characters without hyphens are refused
        ' with a message.
        Assert.True(Valida(Nothing, Form, "ValidaCURP", Mensajes))
        Form.TXTRFC.Text = "GOMA800101AB1"
        Assert.False(Valida(Nothing, Form, "ValidaCURP", Mensajes))
        Assert.Equal({"El RFC no es correcto"}, Mensajes.ToArray())
        ' A value of only spaces counts as empty and passes.
        Form.TXTRFC.Text = "  "
        Assert.True(Valida(Nothing, Form, "ValidaCURP", Mensajes))
        ' The RFC check of a company's form also takes the 12 characters of a company.
        Form.TXTRFC.Text = "ABC800101AB1"
        ' The same form goes to the routine whose label is a hidden key, and it takes a
        ' 12-character value.
        Assert.True(Valida(Nothing, Form, "1443288161", Mensajes))
    End Sub

    ''' <summary>
    ''' This builds an object whose parent is a panel holding the document's text box, named by
    ''' Campo, and a "ProcesTxt" box with the process code. The routine reaches both boxes through
    ''' that parent.
    ''' </summary>
    Private Shared Function DocumentForm(Campo As String, Valor As String, Proceso As String) As Object
        Dim Panel As New Panel()
        Panel.Controls.Add(New TextBox With {.Name = Campo, .Text = Valor})
        Panel.Controls.Add(New TextBox With {.Name = "ProcesTxt", .Text = Proceso})
        Return New With {.parent = Panel}
    End Function

    <Fact>
    Public Sub DuiNit_ChecksRequiredValueDigitsAndCheckDigits()
        Dim Mensajes As List(Of String) = Nothing
        ' DUI/NIT of 13 digits: the third digit 0 asks the NIT check digit too; 1 the DUI's.
        Assert.True(Valida(DocumentForm("DuiNitTxt", "1000000198123", "1"), Nothing, "1443289574", Mensajes))
        Assert.True(Valida(DocumentForm("DuiNitTxt", "1010000014123", "1"), Nothing, "1443289574", Mensajes))
        ' A weighted sum that leaves 0 or 1 over 11 asks check digit 0, the NIT's as the DUI's.
        Assert.True(Valida(DocumentForm("DuiNitTxt", "1000001410001", "1"), Nothing, "1443289574", Mensajes))
        Assert.True(Valida(DocumentForm("DuiNitTxt", "1010008009001", "1"), Nothing, "1443289574", Mensajes))
        Assert.False(Valida(DocumentForm("DuiNitTxt", "", "1"), Nothing, "1443289574", Mensajes))
        Assert.Equal({"El campo es obligatorio"}, Mensajes.ToArray())
        ' This value is the accepted one above with its ninth digit lowered by one, so the check
        ' digit no longer matches.
        Assert.False(Valida(DocumentForm("DuiNitTxt", "1000000197123", "1"), Nothing, "1443289574", Mensajes))
        Assert.Equal({"El numero de Documento es inválido"}, Mensajes.ToArray())
        Assert.False(Valida(DocumentForm("DuiNitTxt", "1010000006123", "1"), Nothing, "1443289574", Mensajes))
        Assert.Equal({"El numero de Documento no es un DUI valido"}, Mensajes.ToArray())
        ' The third digit is 7, neither of the two kinds named above, so the NIT message is
        ' expected.
        Assert.False(Valida(DocumentForm("DuiNitTxt", "1270000000123", "1"), Nothing, "1443289574", Mensajes))
        Assert.Equal({"El NIT no es un documento o sociedad valido"}, Mensajes.ToArray())
        ' NIT of 10 digits.
        Assert.True(Valida(DocumentForm("NITTxt", "1712345675", "4"), Nothing, "1443290650", Mensajes))
        Assert.False(Valida(DocumentForm("NITTxt", "1712345674", "4"), Nothing, "1443290650", Mensajes))
        Assert.Equal({"El numero de NIT es inválido"}, Mensajes.ToArray())
    End Sub

    ''' <summary>
    ''' GetValue stands in for a field reader. It gives the series only for "txt_serie" and Nothing
    ''' for any other field.
    ''' </summary>
    Public Class Campos
        Public Serie As String
        Public Function GetValue(Campo As String) As Object
            Return If(Campo = "txt_serie", Serie, Nothing)
        End Function
    End Class

    Public Class Documento
        Public Property txt_numero As New TextBox()
    End Class

    <Fact>
    Public Sub eFact_ValidaSerieFacturas_AcceptsOnlyTheLastDocumentOfAnActiveSeries()
        Dim Base = FuncionesTests.Datos()
        ' A row is added only when the table is empty, so that the SELECT below always finds a UEN
        ' to use.
        If Base.ExecuteDatatable("SELECT TOP 1 uen FROM TC_guia_rem", Nothing, Nothing).Rows.Count = 0 Then
            Base.ExecuteNonQuery("INSERT INTO TC_guia_rem (uen) VALUES (@Uen)", {"@Uen"}, {"UEN1"})
        End If
        ' Trim drops any padding the column returns before the UEN is used as a parameter.
        Dim Uen As String = CStr(Base.ExecuteDatatable("SELECT TOP 1 uen FROM TC_guia_rem", Nothing, Nothing).Rows(0)("uen")).Trim()
        ' A fresh series for each run keeps rows left by earlier runs from matching. Its last
        ' document is 120 and its state is 1.
        Dim Serie As String = "S" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Base.ExecuteNonQuery("INSERT INTO TC_serie_facturas (uen, serie, ultimo_documento, estado) VALUES (@Uen, @Serie, 120, 1)", {"@Uen", "@Serie"}, {Uen, Serie})
        Dim Numero As New Documento()
        Dim Form As IDictionary(Of String, Object) = New ExpandoObject()
        Form("1443272486") = New Campos With {.Serie = Serie}
        Form("1443274691") = Numero
        Dim Mensajes As List(Of String) = Nothing

        ' The number equal to the series' last document passes, and the next one, 121, is refused.
        Numero.txt_numero.Text = "120"
        Assert.True(Valida(Form, Nothing, "eFact_ValidaSerieFacturas", Mensajes))
        Numero.txt_numero.Text = "121"
        Assert.False(Valida(Form, Nothing, "eFact_ValidaSerieFacturas", Mensajes))
        Assert.Equal({String.Format("El documento #{0} ya ha sido generado ", Serie)}, Mensajes.ToArray())
        ' A number that is no number is refused, with the error shown.
        Numero.txt_numero.Text = "12O"
        Assert.False(Valida(Form, Nothing, "eFact_ValidaSerieFacturas", Mensajes))
        Assert.Single(Mensajes)
        ' A series with no active row takes any number.
        Form("1443272486") = New Campos With {.Serie = Serie & "X"}
        Assert.True(Valida(Form, Nothing, "eFact_ValidaSerieFacturas", Mensajes))
    End Sub

    ''' <summary>
    ''' ValorActual uses the dictionary's indexer, so a name the routine reads but the test never
    ''' set throws KeyNotFoundException instead of returning Nothing.
    ''' </summary>
    Public Class Controles
        Public ReadOnly Valores As New Dictionary(Of String, Object)
        Public Function ValorActual(Nombre As String) As Object
            Return Valores(Nombre)
        End Function
    End Class

    <Fact>
    Public Sub eFact_ValidaFolioFactura_ComparesTheLinesTypedWithTheDocumentsLineItems()
        Dim Base = FuncionesTests.Datos()
        ' If the configuration table is empty, one row is added that names the test database's own
        ' catalogue.
        If Base.ExecuteDatatable("SELECT TOP 1 baseDatos FROM ConfiguracionEBook", Nothing, Nothing).Rows.Count = 0 Then
            Base.ExecuteNonQuery("INSERT INTO ConfiguracionEBook (baseDatos) VALUES (@Base)", {"@Base"}, {New SqlClient.SqlConnectionStringBuilder(Base.ConnectionString).InitialCatalog})
        End If
        Dim Documento As String = "F" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The document gets one header row and two line rows, so the line count to match is 2.
        Base.ExecuteNonQuery("INSERT INTO BookDocumentosV5 (documento) VALUES (@Documento); INSERT INTO BookPartidasV5 (documento) VALUES (@Documento); INSERT INTO BookPartidasV5 (documento) VALUES (@Documento)", {"@Documento"}, {Documento})
        Dim Campos As New Controles()
        Campos.Valores("Documento") = Documento
        ' The current row's Valor is the number of lines typed; a mutable anonymous type lets the
        ' test change it between calls.
        Dim Renglon = New With {.Valor = "2"}
        Dim Libro = New With {.Controles = Campos, .Detalle = New With {.RenglonActual = Renglon}}
        Dim Mensajes As List(Of String) = Nothing

        ' Two lines typed match the two rows inserted, and three do not.
        Assert.True(Valida(Libro, Nothing, "eFact_ValidaFolioFactura", Mensajes))
        Renglon.Valor = "3"
        Assert.False(Valida(Libro, Nothing, "eFact_ValidaFolioFactura", Mensajes))
        Assert.Equal({String.Format("El número de partidas del documento '{0}' no coincide, verifique.", Documento)}, Mensajes.ToArray())
        ' A document the book does not hold takes any number of lines.
        Campos.Valores("Documento") = Documento & "X"
        Assert.True(Valida(Libro, Nothing, "eFact_ValidaFolioFactura", Mensajes))
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub BookCounters_CheckTheDocumentsFlowWhenTheQuantityIsTheBooks()
        ' The book EBOOK holds the quantity to check in its document 1.
        GridChecksTests.NewBook("EBOOK", {"cantidad", "cantidadOriginal"}, {"5", ""})
        Dim Tipo As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        FuncionesTests.Datos().ExecuteNonQuery("INSERT INTO cfgdoctos (tipodocto, tipoFlujo) VALUES (@Tipo, 3); INSERT INTO Mod_BR_InvTraD (clvOficial, num, lin) VALUES (@Tipo, 'N1', 1)", {"@Tipo"}, {Tipo})
        Dim Campos As New Controles()
        For Each Campo In {("ClvOficial", Tipo), ("Num", "N1"), ("Linea", "1"), ("Cantidad", "5")}
            Campos.Valores(Campo.Item1) = Campo.Item2
        Next
        ' With the value -1 the check passes; with 1 it is refused with the stock message.
        Dim Renglon = New With {.Valor = "-1"}
        Dim Libro = New With {.Controles = Campos, .Detalle = New With {.RenglonActual = Renglon}}
        Dim Mensajes As List(Of String) = Nothing

        Assert.True(Valida(Libro, Nothing, "1443289705", Mensajes))
        Renglon.Valor = "1"
        Assert.False(Valida(Libro, Nothing, "1443289705", Mensajes))
        Assert.Equal({String.Format("No existe esa existencia en el almacén 'N1' el artículo '{0}'", Tipo)}, Mensajes.ToArray())
        ' A document with no lines, or another quantity than the book's, is not checked.
        Campos.Valores("Num") = "N2"
        Assert.True(Valida(Libro, Nothing, "1443289705", Mensajes))
        ' Quantity 4 differs from the 5 held by the book.
        Campos.Valores("Num") = "N1" : Campos.Valores("Cantidad") = "4"
        Assert.True(Valida(Libro, Nothing, "1443289705", Mensajes))
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub AccountCatalogue_TakesOnlyTheAccountsOfAnOpenStructure()
        Dim Base = FuncionesTests.Datos()
        ' Both codes come from one GUID. The open structure has title 'A' and the closed one 'N';
        ' only the open one gets detail accounts, 101 and CAJA.
        Dim Abierta As String = "A" & Guid.NewGuid().ToString("N").Substring(0, 8), Cerrada As String = Abierta & "X"
        Base.ExecuteNonQuery("INSERT INTO C_AUXILIARES (Codigo, Titulo) VALUES (@Abierta, 'A'); INSERT INTO C_AUXILIARES (Codigo, Titulo) VALUES (@Cerrada, 'N')", {"@Abierta", "@Cerrada"}, {Abierta, Cerrada})
        Base.ExecuteNonQuery("INSERT INTO C_AUXILIARES_DETALLE (IdPrincipal, Codigo) SELECT Id, '101' FROM C_AUXILIARES WHERE Codigo = @Abierta; INSERT INTO C_AUXILIARES_DETALLE (IdPrincipal, Codigo) SELECT Id, 'CAJA' FROM C_AUXILIARES WHERE Codigo = @Abierta", {"@Abierta"}, {Abierta})
        Dim Registro As New FuncionesTests.Valores()
        Dim Parametro = New With {.Registro = New With {.Valores = Registro}}
        ' The routine is given a table text box reading VENTAS; after a refusal the test expects
        ' it to be blank.
        Dim Objeto = New With {.Tabla = New TextBox With {.Text = "VENTAS"}}
        Dim Mensajes As List(Of String) = Nothing

        Registro("Tipo") = Abierta : Registro("Codigo") = "101"
        Assert.True(Valida(Parametro, Objeto, "1443289829", Mensajes))
        Registro("Codigo") = "CAJA"
        Assert.True(Valida(Parametro, Objeto, "1443289829", Mensajes))
        ' 102 is not among the open structure's accounts, so the call fails and the table text is
        ' cleared.
        Registro("Codigo") = "102"
        Assert.False(Valida(Parametro, Objeto, "1443289829", Mensajes))
        Assert.Equal({"Esta despliega cuentas contables en Ventas" & vbCrLf & "Por favor asocie al menos una cuenta a la Estructura a Auxiliares"}, Mensajes.ToArray())
        Assert.Equal(String.Empty, Objeto.Tabla.Text)
        ' A closed structure takes nothing; its own catalogue (AUXILIARES) loses the type.
        Registro("Tipo") = Cerrada : Registro("Codigo") = "AUXILIARES"
        ' Against the closed structure, the value AUXILIARES is refused with a message about
        ' linked transactions, and the record's type is emptied.
        Assert.False(Valida(Parametro, Objeto, "1443289829", Mensajes))
        Assert.Equal({"Existen transacciones asociadas, por tal motivo no se puede Eliminar"}, Mensajes.ToArray())
        Assert.Equal(String.Empty, Registro("Tipo"))
    End Sub

    <Fact>
    Public Sub BookRelation_TakesTheAccountsOfTheRelatedBooksStructure()
        ' The book AccountingSystem's system 1 (NUM_DOC) relates a book whose structure VENTAS holds the account CAJA.
        Dim Base = FuncionesTests.Datos()
        ' Format "N" gives 32 hex digits with no hyphens, so the name is a valid, unique table
        ' name. It gets a header table holding VENTAS and a detail table holding CAJA under header
        ' 1.
        Dim Tabla As String = "BR_" & Guid.NewGuid().ToString("N")
        Base.ExecuteNonQuery(String.Format("CREATE TABLE {0}_H (Id INT, Codigo VARCHAR(50)); CREATE TABLE {0}_D (Id INT, IdPrincipal INT, Codigo VARCHAR(50)); INSERT INTO {0}_H VALUES (1, 'VENTAS'); INSERT INTO {0}_D VALUES (1, 1, 'CAJA')", Tabla), Nothing, Nothing)
        Base.ExecuteNonQuery("INSERT INTO CONF_BLOQ (Name, Status, HeaderTableName, DetailTableName) VALUES (@Tabla, 0, @Cabecera, @Detalle)", {"@Tabla", "@Cabecera", "@Detalle"}, {Tabla, Tabla & "_H", Tabla & "_D"})
        ' The book's relation field holds the Id of the block row just added, which ties the book
        ' to these two tables.
        GridChecksTests.NewBook("AccountingSystem", {"BookRelCuentaDepto"}, {CStr(Base.ExecuteScalar("SELECT Id FROM CONF_BLOQ WHERE Name = @Tabla", {"@Tabla"}, {Tabla}))})
        Dim Registro As New FuncionesTests.Valores From {{"Tipo", "VENTAS"}, {"Codigo", "CAJA"}}
        ' Id is 1, the header row the detail account CAJA belongs to.
        Dim Parametro = New With {.Id = 1, .Registro = New With {.Valores = Registro}}
        Dim Mensajes As List(Of String) = Nothing

        ' A new text box goes with each call, so a box cleared by the first call does not affect
        ' the second.
        Assert.True(Valida(Parametro, New With {.Tabla = New TextBox()}, "1443289863", Mensajes))
        ' BANCO is not in the related detail table, so the check fails.
        Registro("Codigo") = "BANCO"
        Assert.False(Valida(Parametro, New With {.Tabla = New TextBox()}, "1443289863", Mensajes))
    End Sub

    <Fact>
    Public Sub EmployeeNumber_TakesAnEmployeeWhoseStoredNumberIsTheOneTyped()
        ' The stored number 7 equals IdEmpleadoAF, and the text number E100 equals BusquedaAF.
        FuncionesTests.Datos().ExecuteNonQuery("CREATE TABLE Empleados (numeroEmpleado VARCHAR(20), numeroEmpleadoRAF INT); INSERT INTO Empleados VALUES ('E100', 7)", Nothing, Nothing)
        Dim Campos As New Controles()
        Campos.Valores("BusquedaAF") = "E100" : Campos.Valores("IdEmpleadoAF") = 7
        Dim Mensajes As List(Of String) = Nothing
        Assert.True(Valida(New With {.Controles = Campos}, Nothing, "1443289788", Mensajes))
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub AnUnknownValidationReturnsTrue()
        ' No book or sender is needed, because an unknown name reaches no routine and the call
        ' still returns True.
        Assert.True(xBook.Validacion_Avanzada_(Nothing, Nothing, "NoExiste"))
    End Sub

End Class
