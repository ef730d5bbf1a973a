Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Module Funciones

    ''' <summary>
    ''' Devuelve la carpeta terminada en separador, para que se le pueda unir un nombre de archivo.
    ''' </summary>
    Public Function mod_path_(ByVal Path As String) As String
        If Not Path.EndsWith("\") AndAlso Not Path.EndsWith(IO.Path.DirectorySeparatorChar) Then Path &= IO.Path.DirectorySeparatorChar
        Return Path
    End Function

    Public Function IsBase64String(ByVal Value As String) As Boolean
        If String.IsNullOrWhiteSpace(Value) Then Return False
        Try
            Convert.FromBase64String(Value.Trim())
            Return True
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deja solo letras, dígitos y guiones bajos.
    ''' </summary>
    Public Function RemoveSpecialCharacters(ByVal Value As String) As String
        Return Regex.Replace(Value, "[^\w]", String.Empty)
    End Function

    ''' <summary>
    ''' Codifica el texto con la llave del proyecto (CLS_Encryption).
    ''' </summary>
    Public Function Codifica_(ByVal Value As String) As String
        Return BusinessLayer.CLS_Encryption.Encrypt(Value)
    End Function

    ''' <summary>
    ''' Dobla las comillas simples, para poner el texto dentro de '...' en una sentencia SQL.
    ''' </summary>
    Public Function sqlEscape(ByVal Value As String) As String
        Return If(Value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Ayuda F4: muestra las filas de la tabla (las que deja Filtro, una expresión de DataView) y devuelve la
    ''' que el usuario elige con Aceptar, Enter o doble clic; Nothing si cancela. Columnas va en pares: nombre
    ''' de la columna y su encabezado (vacío: el nombre); un par sin nombre no cuenta. Con SoloColumnasIndicadas
    ''' se ven solo esas columnas, si no todas.
    ''' </summary>
    Public Function ayudaF4x__CxC(ByVal Tabla As DataTable, ByVal Filtro As String, ByVal Titulo As String, ByVal SoloColumnasIndicadas As Boolean, ByVal ParamArray Columnas() As String) As DataRow
        Using Ayuda As New Form With {.Text = Titulo, .StartPosition = FormStartPosition.CenterScreen, .Width = 700, .Height = 400}
            Dim Vista As New DataView(Tabla) With {.RowFilter = If(Filtro, String.Empty)}
            Dim Rejilla As New DataGridView With {.Name = "Filas", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            Ayuda.Controls.Add(Rejilla)
            AgregaAceptarCancelar(Ayuda)
            AddHandler Rejilla.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then Ayuda.DialogResult = DialogResult.OK
            AddHandler Rejilla.KeyDown, Sub(s, e)
                                            If e.KeyCode = Keys.Enter Then
                                                e.Handled = True
                                                Ayuda.DialogResult = DialogResult.OK
                                            End If
                                        End Sub
            AddHandler Ayuda.Load, Sub()
                                       Rejilla.DataSource = Vista
                                       Dim Indicadas As New List(Of String)
                                       For i As Integer = 0 To Columnas.Length - 2 Step 2
                                           If String.IsNullOrEmpty(Columnas(i)) OrElse Not Rejilla.Columns.Contains(Columnas(i)) Then Continue For
                                           Indicadas.Add(Columnas(i))
                                           If Not String.IsNullOrEmpty(Columnas(i + 1)) Then Rejilla.Columns(Columnas(i)).HeaderText = Columnas(i + 1)
                                       Next
                                       For Each Columna As DataGridViewColumn In Rejilla.Columns
                                           Columna.Visible = Not SoloColumnasIndicadas OrElse Indicadas.Contains(Columna.Name)
                                           If Indicadas.Contains(Columna.Name) Then Columna.DisplayIndex = Indicadas.IndexOf(Columna.Name)
                                       Next
                                   End Sub
            If Ayuda.ShowDialog() <> DialogResult.OK OrElse Rejilla.CurrentRow Is Nothing Then Return Nothing
            Return CType(Rejilla.CurrentRow.DataBoundItem, DataRowView).Row
        End Using
    End Function

    ''' <summary>
    ''' La pantalla de pago de una factura: muestra la factura, el cliente y el tipo de comprobante, con la
    ''' fecha de pago. Modal: espera a que el usuario la cierre; si no, la deja abierta.
    ''' </summary>
    Public Sub frmPagosAfacturas(ByVal IdFactura As String, ByVal IdCliente As String, ByVal TipoComprobante As String, ByVal FechaPago As Date, ByVal Modal As Boolean)
        Dim Pago As New Form With {.Text = String.Format("Pago de {0} {1}", TipoComprobante, IdFactura), .StartPosition = FormStartPosition.CenterScreen, .Width = 360, .Height = 220}
        Dim Datos As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        Dim Fecha As New DateTimePicker With {.Name = "FechaPago", .Value = FechaPago, .Dock = DockStyle.Fill}
        For Each Dato In {Tuple.Create("Factura", IdFactura), Tuple.Create("Cliente", IdCliente), Tuple.Create("Comprobante", TipoComprobante)}
            Datos.Controls.Add(New Label With {.Text = Dato.Item1, .AutoSize = True})
            Datos.Controls.Add(New Label With {.Name = Dato.Item1, .Text = Dato.Item2, .AutoSize = True})
        Next
        Datos.Controls.Add(New Label With {.Text = "Fecha de pago", .AutoSize = True})
        Datos.Controls.Add(Fecha)
        Pago.Controls.Add(Datos)
        AgregaAceptarCancelar(Pago)
        If Modal Then
            Pago.ShowDialog()
            Pago.Dispose()
        Else
            Pago.Show()
        End If
    End Sub

    ''' <summary>
    ''' Los botones Aceptar y Cancelar al pie de la ventana, que la cierran con DialogResult OK o Cancel.
    ''' </summary>
    Private Sub AgregaAceptarCancelar(ByVal Ventana As Form)
        Dim Botones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        Dim Cancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .AutoSize = True}
        Dim Aceptar As New Button With {.Name = "Aceptar", .Text = "Aceptar", .DialogResult = DialogResult.OK, .AutoSize = True}
        Botones.Controls.AddRange({Cancelar, Aceptar})
        Ventana.Controls.Add(Botones)
        Ventana.AcceptButton = Aceptar
        Ventana.CancelButton = Cancelar
    End Sub

End Module
