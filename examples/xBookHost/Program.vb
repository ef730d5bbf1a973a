Imports System.Dynamic
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Plays the book screen: loads the xBook plug-in, builds the objects its routines read and write (a
''' contract header with its values and packages, a grid of measurements) and calls the four entry
''' points by name, printing what comes back. With --auto the screen closes itself once shown.
''' </summary>
Module Program

    Private Plugin As Type = Assembly.Load("LORVAVEX.MINETRA.xBook").GetType("LORVAVEX.MINETRA.xBook.xBook")

    Private Function Llama(Nombre As String, ParamArray Argumentos As Object()) As Object
        Return Plugin.InvokeMember(Nombre, BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, Argumentos)
    End Function

    ''' <summary>
    ''' The contract header: its values by name, and its installations with their packages.
    ''' </summary>
    Public Class Contrato
        Public Property Valores As New Dictionary(Of String, Object)
        Public Property Instalaciones As New List(Of Object)
        Public Function ObtenerValor(Campo As String) As Object
            Return Valores(Campo)
        End Function
        Public Sub AsignarValor(Campo As String, Valor As Object)
            Valores(Campo) = Valor
        End Sub
    End Class

    ''' <summary>
    ''' A package of the contract (the routines take it by its base type's name) with its picker.
    ''' </summary>
    Public Class Paquete
        Public Property Concepto As Object
        Public Property dtpFechaInico As New DateTimePicker
    End Class

    Public Class PaqueteEvento
        Inherits Paquete
        Public Sub New(ServicioInicio As Integer, Fecha As Date, PrecioUnitario As Decimal)
            Concepto = Objeto("Concepto", Objeto("Servicio", Objeto("ServicioInicio", ServicioInicio)), "NumeroUnidades", 1, "PrecioUnitario", PrecioUnitario)
            dtpFechaInico.Value = Fecha
        End Sub
    End Class

    Private Function Objeto(ParamArray Miembros As Object()) As Object
        Dim Host As IDictionary(Of String, Object) = New ExpandoObject()
        For i As Integer = 0 To Miembros.Length - 1 Step 2
            Host(CStr(Miembros(i))) = Miembros(i + 1)
        Next
        Return Host
    End Function

    Sub Main(ByVal args() As String)
        Dim Validaciones As DataTable = Llama("Get_Validacion_Avanzada_", "O400")
        Console.WriteLine("Get_Validacion_Avanzada_(O400): {0} filas; la primera: {1} {2}", Validaciones.Rows.Count, Validaciones.Rows(0)("TEMA"), Validaciones.Rows(0)("TIPO"))
        Dim Funciones As DataTable = Llama("Get_Funcion_Avanzada_", "O400")
        Console.WriteLine("Get_Funcion_Avanzada_(O400): {0} filas; la primera: {1}", Funciones.Rows.Count, Funciones.Rows(0)("Nombre"))

        ' The screen: the contract's total in words goes to the field named by the text of its frame.
        Dim Pantalla As New Form With {.Text = "Contrato", .Width = 500, .Height = 300}
        Dim Marco As New GroupBox With {.Text = "TotalConLetra", .Dock = DockStyle.Top}
        Dim Campo As New TextBox With {.Dock = DockStyle.Fill}
        Marco.Controls.Add(Campo)
        Dim Medidas As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
        Medidas.Columns.Add("COD_EMD_ITEM_TAB", "Item")
        Medidas.Columns.Add("SLD_MED_ITE_ATE", "Saldo")
        Medidas.Rows.Add("ITEM7", 50.0)
        Medidas.Rows.Add("ITEM8", 12.5)
        Pantalla.Controls.AddRange({Medidas, Marco})
        Dim Book = Objeto("ContratoGeneral", New Contrato)
        Book.ContratoGeneral.Instalaciones.Add(Objeto("Children", New List(Of Object) From {
            New PaqueteEvento(1, #6/1/2026 10:00#, 0D), New PaqueteEvento(2, #6/4/2026 12:00#, 0D), New PaqueteEvento(3, #6/1/2026#, 2450.5D)}))

        AddHandler Pantalla.Shown, Sub()
                                       Medidas.CurrentCell = Medidas.Rows(1).Cells(0)
                                       Console.WriteLine("Funcion_Avanzada_(ClienteSoftLand): {0}; TotalAPagar {1}", Llama("Funcion_Avanzada_", Book, Campo, "ClienteSoftLand"), Book.ContratoGeneral.ObtenerValor("TotalAPagar"))
                                       Console.WriteLine("Funcion_Avanzada_(supertotal0): {0}; {1}", Llama("Funcion_Avanzada_", Book, Campo, "supertotal0"), Book.ContratoGeneral.ObtenerValor("TotalConLetra"))
                                       Campo.Text = Book.ContratoGeneral.ObtenerValor("TotalConLetra")
                                       ' The measurements' check of the current row's balance (its label is a hidden string).
                                       Console.WriteLine("Validacion_Avanzada_(1443289252): {0}", Llama("Validacion_Avanzada_", Nothing, Medidas, "1443289252"))
                                       If args.Length > 0 AndAlso args(0) = "--auto" Then Pantalla.Close()
                                   End Sub
        Application.Run(Pantalla)
    End Sub

End Module
