Imports System.Dynamic
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation

''' <summary>
''' The catalogues, and the functions by name through Funcion_Avanzada_ as the book screens call
''' it, on host objects that hold only what each routine reads and writes.
''' </summary>
Public Class FuncionesTests

#Region "Hosts"

    ''' <summary>
    ''' A picker of the book screen: the routines take a control whose base type is DateTimePicker; its
    ''' parent's name is the cell's name, Range the cell behind it.
    ''' </summary>
    Public Class Celda
        Inherits DateTimePicker
        ''' <summary>
        ''' Range is a separate Rango, so a value written to the cell is kept apart from the
        ''' picker's own Value.
        ''' </summary>
        Public Property Range As New Rango
        ''' <summary>
        ''' [Object] and Dtp both give back the picker itself, so a routine reaching it by either
        ''' name sees the same control.
        ''' </summary>
        Public ReadOnly Property [Object] As Object
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Dtp As DateTimePicker
            Get
                Return Me
            End Get
        End Property
    End Class

    Public Class Rango
        Public Property Value As Object
    End Class

    Public Class Hoja
        Public Property Controls As New List(Of Object)
        Public Property Value As String = "Hoja1"
        ''' <summary>
        ''' A Nothing date, which for Date is its minimum value, gives Now; the panel is added
        ''' nowhere else and is reached only as the picker's Parent.
        ''' </summary>
        Public Function Celda(Nombre As String, Optional Fecha As Date = Nothing) As Celda
            Dim Control As New Celda With {.Value = If(Fecha = Nothing, Now, Fecha)}
            Dim Marco As New Panel With {.Name = Nombre}
            Marco.Controls.Add(Control)
            Controls.Add(Control)
            Return Control
        End Function
    End Class

    ''' <summary>
    ''' Named values of a screen with the methods that each host calls on them.
    ''' </summary>
    Public Class Valores
        Inherits Dictionary(Of String, Object)
        ''' <summary>
        ''' Marcas keeps each NoFacturar, HABILITAR or BLOQUEAR call under "&lt;method&gt;
        ''' &lt;key&gt;" with its Boolean, for the tests to read back.
        ''' </summary>
        Public Property Marcas As New Dictionary(Of String, Boolean)
        ''' <summary>
        ''' The getters and setters differ only in the name a routine calls; every one reads or
        ''' writes the same dictionary entry.
        ''' </summary>
        Public Function GetValue(k As String) As Object
            Return Me(k)
        End Function
        Public Function ObtenerValor(k As String) As Object
            Return Me(k)
        End Function
        Public Sub AsignaTX(k As String, v As Object)
            Me(k) = v
        End Sub
        Public Sub AsignarValor(k As String, v As Object)
            Me(k) = v
        End Sub
        Public Sub ASIGNAR(k As String, v As Object)
            Me(k) = v
        End Sub
        Public Sub TotalSonLetra(k As String, v As Object)
            Me(k) = v
        End Sub
        Public Sub NoFacturar(k As String, b As Boolean)
            Marcas("NoFacturar " & k) = b
        End Sub
        Public Sub HABILITAR(k As String, b As Boolean)
            Marcas("HABILITAR " & k) = b
        End Sub
        Public Sub BLOQUEAR(k As String, b As Boolean)
            Marcas("BLOQUEAR " & k) = b
        End Sub
    End Class

    Public Class CampoTexto
        Public Property Source As Object
        Public Property XtiSource As Object
        Public Property Enfocado As Boolean
        Public Sub Focar()
            Enfocado = True
        End Sub
    End Class

    Public Class Contrato
        Inherits Valores
        ''' <summary>
        ''' Instalaciones holds installation objects; the contract test puts the packages under one
        ''' of them as Children.
        ''' </summary>
        Public Property Instalaciones As New List(Of Object)
    End Class

    Public Class Paquete
        ''' <summary>
        ''' The property holds an expando with its own Concepto member, so the service start is
        ''' Concepto.Concepto.Servicio.ServicioInicio; NumeroUnidades starts at 1 and PrecioUnitario
        ''' at 0.
        ''' </summary>
        Public Property Concepto As Object = Objeto("Concepto", Objeto("Servicio", Objeto("ServicioInicio", 0)), "NumeroUnidades", 1, "PrecioUnitario", 0D)
        Public Property dtpFechaInico As New DateTimePicker
    End Class

    ''' <summary>
    ''' DorrariaDuracionEvento takes the packages by their base type's name.
    ''' </summary>
    Public Class PaqueteEvento
        Inherits Paquete
    End Class

    Public Class Libro
        Public Property Worksheets As New List(Of Hoja)
        Public Property GBoxControles As New Panel
        Public Property ContratoGeneral As New Contrato
        Public Property Datos As New Valores
        Public Property IdMovimiento As Integer
        ''' <summary>
        ''' Workbook and Libro both return the book itself, so a routine that goes up through either
        ''' name lands here.
        ''' </summary>
        Public ReadOnly Property Workbook As Libro
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Libro As Libro
            Get
                Return Me
            End Get
        End Property
        Public Function GetIdMovimiento() As Integer
            Return IdMovimiento
        End Function
    End Class

    ''' <summary>
    ''' An object with the given members: Objeto("a", 1, "b", 2).
    ''' </summary>
    Friend Shared Function Objeto(ParamArray Miembros As Object()) As Object
        ' Arguments go in name and value pairs into an ExpandoObject, so late-bound reads such as
        ' x.a find them; an odd count leaves a name without a value and Miembros(i + 1) throws.
        Dim Host As IDictionary(Of String, Object) = New ExpandoObject()
        For i As Integer = 0 To Miembros.Length - 1 Step 2
            Host(CStr(Miembros(i))) = Miembros(i + 1)
        Next
        Return Host
    End Function

    ''' <summary>
    ''' Runs the named routine while a MessageBoxes scope is open and, when Mensajes is given, adds
    ''' that scope's Texts to it; the result is Funcion_Avanzada_'s.
    ''' </summary>
    Private Shared Function Funcion(Book As Object, sender As Object, Nombre As String, Optional Mensajes As List(Of String) = Nothing) As Boolean
        Using Cajas As New MessageBoxes()
            Funcion = xBook.Funcion_Avanzada_(Book, sender, Nombre)
            Mensajes?.AddRange(Cajas.Texts)
        End Using
    End Function

    Friend Shared Function Datos() As CLS_BaseDataObject
        ' ValidacionesTests.UseShippedConfig runs before a new CLS_BaseDataObject is built; the
        ' tests insert their setup rows through it.
        ValidacionesTests.UseShippedConfig()
        Return New CLS_BaseDataObject()
    End Function

#End Region

    <Fact>
    Public Sub Catalogues_GiveO400ItsTwoRowsAndTheFunctionIds()
        Dim Otro As DataTable = xBook.Get_Validacion_Avanzada_("O595")
        Dim O400 As DataTable = xBook.Get_Validacion_Avanzada_("O400")
        ' O595 is compared with O400, which must have exactly two rows more: IDs 1 and 2, found
        ' only in O400.
        Assert.Equal(Otro.Rows.Count + 2, O400.Rows.Count)
        Assert.Equal({"1", "2"}, O400.Select("TEMA = 'O400' AND ID IN ('1', '2')").Select(Function(r) CStr(r("ID"))).ToArray())
        Assert.Empty(Otro.Select("ID IN ('1', '2')"))

        Dim Funciones As DataTable = xBook.Get_Funcion_Avanzada_("O400")
        Assert.Equal({"Id_Auxiliar", "Nombre", "Id_Grupo_Auxiliar", "Consulta"}, Funciones.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Dim Ids = Funciones.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Id_Auxiliar"))).ToList()
        ' The IDs run 1 to 34 and the full count is also 34, so none repeats.
        Assert.Equal(Enumerable.Range(1, 34), Ids.Distinct().OrderBy(Function(i) i))
        Assert.Equal(34, Ids.Count)
        Assert.Equal("[Resultado] = 1 + 2 + 3", Funciones.Rows(0)("Nombre"))
    End Sub

    <Fact>
    Public Sub UnknownName_RunsNothingAndReturnsTrue()
        ' An unknown name returns True even with Nothing as both book and sender.
        Assert.True(Funcion(Nothing, Nothing, "no_existe"))
    End Sub

    <Fact>
    Public Sub CamBanqEvent_CountsTheDaysAndPricesTheServiceByTheirTier()
        Dim Id As Integer = New Random().Next(100000, 999999)
        Datos().ExecuteNonQuery("INSERT INTO servicios (idServicio, Descripcion, adultBanket, adultCoktail, priceAdditional) VALUES (@Id, 'Convención', 300, 250, 40)", {"@Id"}, {Id})
        ' Days 2 (1-4: adultBanket), 6 (from 5: adultCoktail) and 10 (adultCoktail plus 2 x priceAdditional over 8).
        For Each Caso In {(2, 300D), (6, 250D), (10, 330D)}
            Dim Book As New Libro
            Dim Hoja As New Hoja
            Book.Worksheets.Add(Hoja)
            ' B3 and B4 are the start and end dates, Caso.Item1 days apart; B5 must receive that
            ' count.
            Hoja.Celda("B3", #3/1/2026#)
            Hoja.Celda("B4", #3/1/2026#.AddDays(Caso.Item1))
            Dim Dias = Hoja.Celda("B5")
            Hoja.Celda("ComboTipoEvento").Range.Value = Id.ToString()
            ' The cells are found by their panel names, Convenção included; each must receive the
            ' tier price.
            Dim Convencion = Hoja.Celda("Convenção"), Tren = Hoja.Celda("SyncTrain"), Total = Hoja.Celda("Total")
            Dim Mensajes As New List(Of String)

            Assert.True(Funcion(Book, Nothing, "NumeroPersonaTelefonoCiudadEstado", Mensajes))

            Assert.Empty(Mensajes)
            Assert.Equal(Caso.Item1, CInt(Dias.Range.Value))
            Assert.Equal(Caso.Item2, CDec(Convencion.Range.Value))
            Assert.Equal(Caso.Item2, CDec(Tren.Range.Value))
            ' Total is the two prices added: for 10 days 330 + 330 = 660.
            Assert.Equal(Caso.Item2 * 2, CDec(Total.Range.Value))
        Next
    End Sub

    <Fact>
    Public Sub VillBanqEvent_PricesTheAllowedDaysAndThePromotionalOnes()
        Dim Umt As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Base = Datos()
        Base.ExecuteNonQuery("INSERT INTO Salon (umt, umb, diasAdicional) VALUES (@Umt, 'B1', 3)", {"@Umt"}, {Umt})
        ' Three days at the normal price (NumDias 3: 1000), each day over the allowance at the promotion's (120).
        Base.ExecuteNonQuery("INSERT INTO Promoprecio (umt, umb, NumDias, fechalimite, Precio) VALUES (@Umt, 'B1', 3, '2030-01-01', 1000)", {"@Umt"}, {Umt})
        Base.ExecuteNonQuery("INSERT INTO Promoprecio (umt, umb, NumDias, fechalimite, Precio) VALUES (@Umt, 'B1', 0, '2001-01-01', 120)", {"@Umt"}, {Umt})
        Dim Book As New Libro
        Dim Cajas As New Dictionary(Of String, GroupBox)
        ' Each picker sits in a GroupBox named by the tuple's second item; the routine takes its
        ' inputs from those names and writes each result as the box's new Name.
        For Each Picker In {("DtpFechaIni", "Inicio", #5/10/2026#), ("DtpFechaFin", "Fin", #5/15/2026#), ("dtpFechaCheckOut", "Dias", Now),
                            ("DtpUmt", Umt, Now), ("DtpUmb", "B1", Now), ("UmtCheckOut", "Umt", Now), ("UmbCheckOut", "Umb", Now), ("TotalCheckOut", "Total", Now)}
            Dim Caja As New GroupBox With {.Name = Picker.Item2}
            Caja.Controls.Add(New Celda With {.Name = Picker.Item1, .Value = Picker.Item3})
            Book.GBoxControles.Controls.Add(Caja)
            Cajas(Picker.Item1) = Caja
        Next
        Dim Mensajes As New List(Of String)

        Assert.True(Funcion(Book, Nothing, "super_total", Mensajes))

        Assert.Empty(Mensajes)
        ' 10 to 15 May is 5 days: 1000 for the first three and 2 × 120 give 1240 for Umt and for
        ' Umb, 2480 in total.
        Assert.Equal("5", Cajas("dtpFechaCheckOut").Name)
        Assert.Equal("1240", Cajas("UmtCheckOut").Name)
        Assert.Equal("1240", Cajas("UmbCheckOut").Name)
        Assert.Equal("2480", Cajas("TotalCheckOut").Name)
    End Sub

    <Fact>
    Public Sub ContractEvent_DaysIntoUnitsThenTotalAndItsAmountInWords()
        Dim Book As New Libro
        Dim Paquetes As New List(Of Object)
        ' Three packages, each with one of three GLOBAL values as ServicioInicio and its own start
        ' date and time.
        For Each Servicio In {(LORVAVEX.EVRERA.GLOBAL.OBTENER_FECHAHORA, #6/1/2026 10:00#), (LORVAVEX.EVRERA.GLOBAL.OBTENER_FINVALOR, #6/4/2026 12:00#), (LORVAVEX.EVRERA.GLOBAL.OBTENER_INICIODIA, #6/1/2026#)}
            Dim Paquete As New PaqueteEvento
            Paquete.Concepto.Concepto.Servicio.ServicioInicio = Servicio.Item1
            Paquete.dtpFechaInico.Value = Servicio.Item2
            Paquetes.Add(Paquete)
        Next
        Paquetes(2).Concepto.PrecioUnitario = 411.52D
        Paquetes(0).Concepto.PrecioUnitario = 0.5D
        ' The packages reach the routine only as Children of an installation of the general
        ' contract.
        Book.ContratoGeneral.Instalaciones.Add(Objeto("Children", Paquetes))
        Dim Campo As New TextBox
        ' The sender's parent panel carries TotalConLetra as its Text and a formatted amount in
        ' its Tag.
        Dim Marco As New Panel With {.Text = "TotalConLetra", .Tag = "$1,234.56 MXN"}
        Marco.Controls.Add(Campo)

        Assert.True(Funcion(Book, Campo, "ClienteSoftLand"))
        Assert.Equal(3, CInt(Paquetes(2).Concepto.NumeroUnidades))
        ' The third package's 3 units at 411.52 make 1234.56, and the first package's 0.5 brings
        ' the total to 1235.06.
        Assert.Equal(1235.06D, Book.ContratoGeneral("TotalAPagar"))

        Assert.True(Funcion(Book, Campo, "supertotal0"))
        ' The integer part is spelled out and the cents follow as 06/100 M.N.
        Assert.Equal("mil doscientos treinta y cinco punto 06/100 M.N.", Book.ContratoGeneral("TotalConLetra"))
        For Each Caso In {(21000001.1D, "veintiún millones uno punto 10/100 M.N."), (100.99D, "cien punto 99/100 M.N.")}
            Book.ContratoGeneral("TotalAPagar") = Caso.Item1
            Funcion(Book, Campo, "supertotal0")
            Assert.Equal(Caso.Item2, Book.ContratoGeneral("TotalConLetra"))
        Next
        ' Nothing to pay: the text stays.
        Book.ContratoGeneral("TotalAPagar") = 0
        Assert.False(Funcion(Book, Campo, "supertotal0"))
        Assert.Equal("cien punto 99/100 M.N.", Book.ContratoGeneral("TotalConLetra"))

        Assert.True(Funcion(Book, Campo, "versiondevuelos"))
        ' versiondevuelos writes the Tag's amount bare: "$1,234.56 MXN" becomes "1234.56".
        Assert.Equal("1234.56", Book.ContratoGeneral("TotalConLetra"))
    End Sub

    <Fact>
    Public Sub CustomerBalances_ArePickedFromThePendingMovementsOfTheCustomer()
        Dim Cliente As Integer = New Random().Next(100000, 999999)
        Dim Base = Datos()
        Base.ExecuteNonQuery("INSERT INTO Clientes (idClientes, DESCRIPCION, Cuenta) VALUES (@Cliente, 'Hotel Costa', '1105-01')", {"@Cliente"}, {Cliente})
        ' The sales vary in state, consignment and customer, and a credit note follows; the help
        ' must end up listing 3 rows.
        For Each Venta In {("Pendiente", 0, Cliente), ("Pendiente", 1, Cliente), ("Pagada", 0, Cliente), ("Pendiente", 0, Cliente + 1)}
            Base.ExecuteNonQuery("INSERT INTO ventas (idClientes, Fecha, Condiciones, Emitida, Estado, liquido, Consignacion) VALUES (@Cliente, GETDATE(), '30 días', 'PESOS', @Estado, 500, @Consignacion)",
                                 {"@Cliente", "@Estado", "@Consignacion"}, {Venta.Item3, Venta.Item1, Venta.Item2 = 1})
        Next
        Base.ExecuteNonQuery("INSERT INTO CabCreditos (IdFactura, idClientes, TipoComprobante, Fecha, Monto) VALUES (0, @Cliente, 'NOTA DE CREDITO', GETDATE(), 50)", {"@Cliente"}, {Cliente})
        Dim Book As New Libro
        Book.Datos("CLIENTE") = Cliente.ToString()
        Dim Filas As Integer = -1
        ' The user takes the first balance of the help.
        Dim Usuario As New Timer With {.Interval = 100}
        ' The timer polls the open forms every 100 ms because Funcion does not return while the
        ' help is open; it stops once the help is found.
        AddHandler Usuario.Tick, Sub()
                                     For Each Ayuda As Form In Application.OpenForms
                                         If Ayuda.Text <> "Saldos del cliente" Then Continue For
                                         Usuario.Stop()
                                         ' Rows are counted before Aceptar closes the help.
                                         Filas = CType(Ayuda.Controls.Find("Filas", True)(0), DataGridView).Rows.Count
                                         CType(Ayuda.Controls.Find("Aceptar", True)(0), Button).PerformClick()
                                         Exit For
                                     Next
                                 End Sub
        Usuario.Start()

        Funcion(Book, Nothing, "facturas_cxc")

        Usuario.Dispose()
        Assert.Equal(3, Filas)
        ' Accepting replaces the customer ID in CLIENTE with its description and adds the account
        ' under Cuenta.
        Assert.Equal("Hotel Costa", Book.Datos("CLIENTE"))
        Assert.Equal("1105-01", Book.Datos("Cuenta"))
    End Sub

    <Fact>
    Public Sub NextNumber_IsTheDefaultFolderConsecutiveWhichThenAdvances()
        Dim Contrato As Integer = New Random().Next(100000, 999999)
        Dim Base = Datos()
        ' The DELETE leaves one CarpetaParaLibrosApi row, naming this run's random contract.
        Base.ExecuteNonQuery("DELETE FROM Parametros WHERE Parametro = 'CarpetaParaLibrosApi'", Nothing, Nothing)
        Base.ExecuteNonQuery("INSERT INTO Parametros (Parametro, Valor) VALUES ('CarpetaParaLibrosApi', @Contrato)", {"@Contrato"}, {Contrato.ToString()})
        ' The contract gets a folder term at 41 and a plain term at 7.
        Base.ExecuteNonQuery("INSERT INTO Api_TerminosDePago (Contrato, Descripcion, Consecutivo, EsCarpeta) VALUES (@Contrato, 'Carpeta', 41, 1)", {"@Contrato"}, {Contrato})
        Base.ExecuteNonQuery("INSERT INTO Api_TerminosDePago (Contrato, Descripcion, Consecutivo, EsCarpeta) VALUES (@Contrato, 'Término', 7, 0)", {"@Contrato"}, {Contrato})
        ' The sender is an expando with Controls.TableData and the book is Nothing; these are all
        ' the routine is given.
        Dim Pantalla = Objeto("Controls", Objeto("TableData", String.Empty))

        Assert.True(Funcion(Nothing, Pantalla, "ocupacion_ultimo"))
        Assert.Equal("41", Pantalla.Controls.TableData)
        ' 41 is handed out and the folder's row moves on to 42, while the plain term keeps 7;
        ' EsCarpeta DESC puts the folder first.
        Assert.Equal({42, 7}, Base.ExecuteDatatable("SELECT Consecutivo FROM Api_TerminosDePago WHERE Contrato = @Contrato ORDER BY EsCarpeta DESC", {"@Contrato"}, {Contrato}).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
        ' A number already given stays.
        Assert.True(Funcion(Nothing, Pantalla, "ocupacion_ultimo"))
        Assert.Equal("41", Pantalla.Controls.TableData)
    End Sub

    <Fact>
    Public Sub InvoicePayment_IsTheSaleNetAmountUnlessThePaymentTypeIsUnknown()
        ' SCOPE_IDENTITY in the same batch returns the new sale's ID.
        Dim Venta As Integer = CInt(Datos().ExecuteScalar("INSERT INTO ventas (idClientes, Estado, IdFormaPago, liquido) VALUES (1, 'Pendiente', 'EFECTIVO', 1500.75); SELECT SCOPE_IDENTITY()", Nothing, Nothing))
        ' An empty IdFormaPago gives the sale's liquido, 1500.75; the unknown OTRA gives 0.
        For Each Caso In {("", 1500.75), ("OTRA", 0.0)}
            Dim Facturas As New Valores From {{"IdFactura", Venta.ToString()}}
            ' The routine reaches the credit values and the invoice values through
            ' CompararVariables of its book argument.
            Dim Pago = Objeto("CompararVariables", Objeto("genGridCreditos", New Valores From {{"IdFormaPago", Caso.Item1}}, "grvPagoFacturas", Facturas))

            ' The result is False in both cases; what counts is the PagoCancelado entry written to
            ' the invoice values.
            Assert.False(Funcion(Pago, Nothing, "confirmacion_hotel"))
            Assert.Equal(Caso.Item2, Facturas("PagoCancelado"))
        Next
    End Sub

    <Fact>
    Public Sub FlexPlanDiscount_IsThePlanPercentageOrTheTimeTimesTheAmount()
        Dim Plan As New DataTable
        Plan.Columns.Add("ESTADO", GetType(Integer))
        Plan.Columns.Add("importe", GetType(Decimal))
        Plan.Rows.Add(0, 40D)
        Plan.Rows.Add(1, 15D)
        ' Type 1 takes the plan's 15 as a percentage: 15% of 2000 is 300 and tiempo becomes 15;
        ' type 2 multiplies tiempo by cuantia: 3 × 50 = 150.
        For Each Caso In {("1", 2000D, 15D, 300D), ("2", 50D, 3D, 150D)}
            Dim Flex As New Valores From {{"tipo_valor", Caso.Item1}, {"cuantia", Caso.Item2}, {"tiempo", 3}, {"campo_importe", "IMPORTE"}, {"codigo_constante", "PLAN"}}
            ' The values sit at oFLEX.oFLEX._oDATOS and the plan table at oFLEX.oFLEX.oPLAN.TABLA.
            Dim Plan_ = Objeto("oFLEX", Objeto("oFLEX", Objeto("_oDATOS", Flex, "oPLAN", Objeto("TABLA", Plan))))

            Assert.False(Funcion(Nothing, Plan_, "supertotalrecibo"))
            Assert.Equal(Caso.Item4, CDec(Flex("importe")))
            Assert.Equal(Caso.Item3, CDec(Flex("tiempo")))
            ' tiempo is blocked only for type 1, importe for both.
            Assert.Equal(Caso.Item1 = "1", Flex.Marcas("BLOQUEAR tiempo"))
            Assert.True(Flex.Marcas("BLOQUEAR importe"))
        Next
    End Sub

    <Fact>
    Public Sub UIHelpers_ShowTheirMessageAndCheckAFieldAgainstItsPattern()
        Dim Mensajes As New List(Of String)
        Assert.True(Funcion(Nothing, Nothing, "corresponde_estado_de_cuenta", Mensajes))
        Assert.Single(Mensajes)

        For Each Caso In {("ABC-12", False), ("AB-123", True), ("", True)}
            ' Source.Value holds a regular expression and, in [MSG:...], the text shown when
            ' XtiSource.Text fails it; an empty text raises no message.
            Dim Campo As New CampoTexto With {.Source = Objeto("Value", "^[A-Z]{2}-\d{3}$[MSG:Clave con formato AA-999]"), .XtiSource = Objeto("Text", Caso.Item1)}
            Mensajes.Clear()

            ' The routine's own result does not reach the host.
            Assert.True(Funcion(Nothing, Campo, "Abonos_u_otros", Mensajes))
            Assert.Equal(If(Caso.Item2, {}, {"Clave con formato AA-999"}), Mensajes.ToArray())
            ' A failing text also calls Focar, asking for focus back on the field.
            Assert.Equal(Not Caso.Item2, Campo.Enfocado)
        Next
    End Sub

    <Fact>
    Public Sub LaunchWithCredentials_GivesTheProgramAPathWithASpaceWhole()
        ' The program is the text the ResourceStrings stand-in gives its key, found in PATH; it writes its arguments.
        Dim Carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim Salida As String = IO.Path.Combine(Carpeta, "args.txt"), Archivo As String = IO.Path.Combine(Carpeta, "mi archivo.xml")
        IO.Directory.CreateDirectory(Carpeta)
        ' The script prints each argument on its own line into a .tmp file and then moves it into
        ' place, so the poll below never reads it half written.
        IO.File.WriteAllText(IO.Path.Combine(Carpeta, "1443337268"), String.Format("#!/bin/sh{0}printf '%s\n' ""$@"" > ""{1}.tmp"" && mv ""{1}.tmp"" ""{1}""{0}", vbLf, Salida))
        ' chmod makes the script executable so it can be started from PATH.
        Diagnostics.Process.Start("chmod", "+x """ & IO.Path.Combine(Carpeta, "1443337268") & """").WaitForExit()
        ' PATH and gUsuario are saved here and put back in the Finally.
        Dim Ruta As String = Environment.GetEnvironmentVariable("PATH")
        Dim Usuario = LORVAVEX.EVRERA.GLOBAL.gUsuario
        Try
            ' The folder goes first in PATH so its script is found before any other of that name.
            Environment.SetEnvironmentVariable("PATH", Carpeta & IO.Path.PathSeparator & Ruta)
            LORVAVEX.EVRERA.GLOBAL.gUsuario = New LORVAVEX.EVRERA.Classes.CLS_ELEMENTO With {.Login = "ana", .Password = "clave"}
            Dim Mensajes As New List(Of String)
            ' The book is an anonymous object giving Path_File, a path with a space, through
            ' WindowTag.Campos.
            Funcion(New With {.WindowTag = New With {.Campos = New Dictionary(Of String, Object) From {{"Path_File", Archivo}}}}, Nothing, "calculovalormx", Mensajes)
            Assert.Empty(Mensajes)
            ' The program runs apart from the test, so its output is awaited for up to 100 × 100
            ' ms.
            For i As Integer = 1 To 100
                If IO.File.Exists(Salida) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' A single line means the whole path, space included, arrived in one argument together
            ' with login and password.
            Assert.Equal({"ana1443277468clave1443337246" & Archivo}, IO.File.ReadAllLines(Salida))
        Finally
            Environment.SetEnvironmentVariable("PATH", Ruta)
            LORVAVEX.EVRERA.GLOBAL.gUsuario = Usuario
            IO.Directory.Delete(Carpeta, True)
        End Try
    End Sub

End Class
