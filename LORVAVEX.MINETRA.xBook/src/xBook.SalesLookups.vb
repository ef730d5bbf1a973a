' Event handlers over a late-bound Book and Sender that read records from the system database and
' copy selected values into the book's fields. Most start from a numeric reference on the sender's
' controls and query PreFactura or VillasBanquetes. One offers a picker over a client's open
' balances. One takes the next identifier from the first row of a folder query, stores it on the
' sender and writes that number plus one back to Api_TerminosDePago. Each handler catches its own
' exceptions and reports them in a message box instead of letting them reach the caller.
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.FuncionesGenerales
Imports LORVAVEX.MINETRA.xBook.Funciones_xBook
Imports LORVAVEX.MINETRA.xBook.Funciones_Directivx
Imports LORVAVEX.MINETRA.Funciones_Directivx

Partial Public Class xBook
    ''' <summary>
    ''' Runs the duration, room-rent and totals handlers in that order on the same book and sender;
    ''' only the duration handler's result is returned, and the other two results are discarded.
    ''' </summary>
    Public Shared Function VillBanqEventoDuracPrecio(Book As Object, sender As Object) As Boolean
        Dim blnDuracion As Boolean = VillBanqDuracionEvento(Book, sender)
        VillBanqRentaSalon(Book, sender)
        VillBanqTotales(Book, sender)
        Return blnDuracion
    End Function
    Public Shared Function ObtenPaisEstadoDePrefactura(Book As Object, ByVal Sender As Object) As Boolean
        Try
            ' The control value is converted to String by late binding; an empty or non-numeric
            ' reference makes the handler do nothing.
            Dim referencia As String = Sender.Controls.ceREFERENCIA
            If Not String.IsNullOrEmpty(referencia) AndAlso IsNumeric(referencia) Then
                ' The country comes from the PAIS row of Parametros; if that value is empty,
                ' PreFactura is never queried.
                Dim pais As String = SqlHelper.ExecuteScalar("SELECT Valor FROM Parametros WHERE Parametro = 'PAIS'", CONFIG.SystemConnectionString)
                If Not String.IsNullOrEmpty(pais) Then
                    Dim dt As DataTable
                    dt = SqlHelper.ExecuteDatatable($"SELECT ESTADO FROM PreFactura WHERE Pais = '{pais}' AND Referencia = '{referencia}'", CONFIG.SystemConnectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            ' Every column of the first row is copied into a book field of the
                            ' same name, so with this SELECT only ESTADO is set; any extra
                            ' matching rows are ignored.
                            For Each column As DataColumn In dt.Columns
                                Book.Campos.AsignaTX(column.ColumnName, dt.Rows(0).Item(column.ColumnName).ToString.Trim())
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown rather than rethrown, and the function then ends with the Boolean
            ' default of False.
            MessageBox.Show($"ERROR: {ex.Message}")
        End Try
    End Function
    Public Shared Function ObtenerCuentasReferenciadas(Book As Object, ByVal Sender As Object) As Boolean

        Try

            Dim referencia As String = Sender.Controls.ceREFERENCIA
            If Not String.IsNullOrEmpty(referencia) AndAlso IsNumeric(referencia) Then

                Dim dt As DataTable
                ' The reference is appended unquoted, so it relies on the IsNumeric check above to
                ' keep the WHERE clause numeric.
                dt = SqlHelper.ExecuteDatatable("SELECT * FROM PreFactura WHERE Referencia = " & referencia, CONFIG.SystemConnectionString)
                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then


                        ' Only the first matching PreFactura row is used, and only CUENTA and
                        ' REFERENCIA_CR are written to the book.
                        Book.Campos.AsignaTX("CUENTA", dt.Rows(0).Item("CUENTA").ToString.Trim())
                        Book.Campos.AsignaTX("REFERENCIA_CR", dt.Rows(0).Item("REFERENCIA_CR").ToString.Trim())

                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show($"ERROR: {ex.Message}")
        End Try

    End Function
    Public Shared Function GetProjectOrderDescription(Book As Object, ByVal Sender As Object) As Boolean

        Try
            If Sender IsNot Nothing AndAlso Sender.Text IsNot Nothing AndAlso Not String.IsNullOrEmpty(Sender.Text.ToString()) Then

                ' The trimmed text converts implicitly to Integer: " 42 " becomes 42, while text
                ' such as "abc" throws and goes to the message box below.
                Dim Referencia As Integer = Sender.Text.ToString().Trim()
                If Referencia > 0 Then
                    Dim txPlan As String = Sender.Controls.txPLAN
                    If Not String.IsNullOrEmpty(txPlan) Then
                        Dim PaqueteDeServicio = txPlan.Trim().ToUpper()
                        ' The uppercased plan decides which VillasBanquetes column matches the
                        ' reference ("ppaso" matches "PPASO"); a plan with no matching Case leaves
                        ' the fields unchanged.
                        Select Case PaqueteDeServicio
                            Case "PPASO"
                                Dim dt As DataTable
                                dt = SqlHelper.ExecuteDatatable($"SELECT * FROM VillasBanquetes WHERE IdVente = {Referencia}", CONFIG.SystemConnectionString)
                                If dt IsNot Nothing Then
                                    If dt.Rows.Count > 0 Then
                                        ' Under PPASO the source columns are TIPO_EVENTO and
                                        ' NOMBRE_SALON, while the other plans read MOTIVO_EVENTO
                                        ' and Salon; all plans fill the same three book fields.
                                        Book.Campos.AsignaTX("NOMBRE", dt.Rows(0).Item("NOMBRE").ToString.Trim())
                                        Book.Campos.AsignaTX("MOTIVO_EVENTO", dt.Rows(0).Item("TIPO_EVENTO").ToString.Trim())
                                        Book.Campos.AsignaTX("NOMBRE_SALON", dt.Rows(0).Item("NOMBRE_SALON").ToString.Trim())
                                    End If
                                End If

                            Case "ACCOR"
                                Dim dt As DataTable
                                dt = SqlHelper.ExecuteDatatable($"SELECT * FROM VillasBanquetes WHERE NumeroReserva = {Referencia}", CONFIG.SystemConnectionString)
                                If dt IsNot Nothing Then
                                    If dt.Rows.Count > 0 Then
                                        Book.Campos.AsignaTX("NOMBRE", dt.Rows(0).Item("Nombre").ToString.Trim())
                                        Book.Campos.AsignaTX("MOTIVO_EVENTO", dt.Rows(0).Item("MOTIVO_EVENTO").ToString.Trim())
                                        Book.Campos.AsignaTX("NOMBRE_SALON", dt.Rows(0).Item("Salon").ToString.Trim())
                                    End If
                                End If
                            Case "SOL"
                                Dim dt As DataTable
                                dt = SqlHelper.ExecuteDatatable($"SELECT * FROM VillasBanquetes WHERE Contrato = {Referencia}", CONFIG.SystemConnectionString)
                                If dt IsNot Nothing Then
                                    If dt.Rows.Count > 0 Then
                                        Book.Campos.AsignaTX("NOMBRE", dt.Rows(0).Item("Nombre").ToString.Trim())
                                        Book.Campos.AsignaTX("MOTIVO_EVENTO", dt.Rows(0).Item("MOTIVO_EVENTO").ToString.Trim())
                                        Book.Campos.AsignaTX("NOMBRE_SALON", dt.Rows(0).Item("Salon").ToString.Trim())
                                    End If
                                End If
                            Case "ESMIE"
                                Dim dt As DataTable
                                dt = SqlHelper.ExecuteDatatable($"SELECT * FROM VillasBanquetes WHERE llave = {Referencia}", CONFIG.SystemConnectionString)
                                If dt IsNot Nothing Then
                                    If dt.Rows.Count > 0 Then
                                        Book.Campos.AsignaTX("NOMBRE", dt.Rows(0).Item("Nombre").ToString.Trim())
                                        Book.Campos.AsignaTX("MOTIVO_EVENTO", dt.Rows(0).Item("MOTIVO_EVENTO").ToString.Trim())
                                        Book.Campos.AsignaTX("NOMBRE_SALON", dt.Rows(0).Item("Salon").ToString.Trim())
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"ERROR: {ex.Message}")
        End Try

    End Function

    Public Shared Function cxcObtenerFacturasDelCliente(Book As Object, Sender As Object) As Boolean

        Try
            ' The client lookup runs only when the movement id is zero or less; otherwise the
            ' handler does nothing.
            If Book.GetIdMovimiento() <= 0 Then

                Dim cliente As String = String.Empty
                If Book.Libro.Datos IsNot Nothing Then
                    cliente = Book.Libro.Datos.GetValue("CLIENTE").ToString.Trim
                End If

                If Not String.IsNullOrEmpty(cliente) AndAlso IsNumeric(cliente) Then
                    ' Three SQL fragments are concatenated into one command text, and the
                    ' resulting table feeds the picker below.
                    Dim tablaOriginal = SqlHelper.ExecuteDatatable($"{ComandosSql.CxC.ObtenerClientesConFacturasYSaldoDetalle(cliente)}{ComandosSql.CxC.ObtenerSaldosDetalladosConsignacion()}{ComandosSql.CxC.UnionTodosTipoMovimiento()}", CONFIG.SystemConnectionString)
                    ' Clone copies only the schema, so newTable starts empty with the same columns
                    ' as the query result.
                    Dim newTable As DataTable = tablaOriginal.Clone
                    ' Rows with a null DESCRIPCION are dropped, and the rest are imported sorted
                    ' by DESCRIPCION.
                    Dim rows As DataRow() = tablaOriginal.Select("DESCRIPCION IS NOT NULL", "DESCRIPCION")
                    If rows?.Count > 0 Then
                        For Each row In rows
                            newTable.ImportRow(row)
                        Next

                    End If

                    ' Columns are addressed by position (2, 3, 7 and 6), so the column order
                    ' produced by the combined query must stay fixed for the picker to show the
                    ' intended data.
                    Dim row_selected As DataRow = Funciones.ayudaF4x__CxC(newTable, String.Empty, "Saldos del cliente", True, newTable.Columns("DESCRIPCION").ColumnName, "Descripcion del Cliente", newTable.Columns(2).ColumnName, "Condiciones señaladas al cliente", newTable.Columns(3).ColumnName, "Fecha del movimiento", newTable.Columns(7).ColumnName, "Monto a liquidar", newTable.Columns(6).ColumnName, String.Empty, String.Empty, String.Empty)
                    If row_selected IsNot Nothing Then
                        ' The chosen row's DESCRIPCION replaces CLIENTE, and its Cuenta value is
                        ' written as well; if nothing is chosen, the book is left unchanged.
                        Book.Libro.Datos.AsignaTX("CLIENTE", row_selected("DESCRIPCION").ToString().Trim())
                        Book.Libro.Datos.AsignaTX("Cuenta", row_selected("Cuenta").ToString().Trim())
                    End If
                Else
                    ' This message appears when CLIENTE is empty or not numeric.
                    MessageBox.Show("Este libro es para generar pago de varias facturas especificas por lo tanto es necesario establecer un CLIENTE", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"Ocurrio un error al obtener los saldos del cliente: {ex.Message}")
        End Try

    End Function

    Private Shared Function AssignNextNumber(Book As Object, ByVal Sender As Object) As Boolean
        Try
            ' A number is assigned only when the sender's TableData is still empty, so a value
            ' that is already set is kept.
            If Sender Is Nothing OrElse Sender.Controls.TableData Is Nothing OrElse String.IsNullOrEmpty(Sender.Controls.TableData.ToString) Then
                ' The CarpetaParaLibrosApi parameter supplies the Contrato value used both to read
                ' the folder and to update its counter.
                Dim CarpetaDefault As String = SqlHelper.ExecuteScalar("SELECT valor FROM Parametros WHERE Parametro='CarpetaParaLibrosApi'", CONFIG.SystemConnectionString)
                If Not String.IsNullOrEmpty(CarpetaDefault) Then
                    Dim dt As DataTable = Nothing
                    dt = SqlHelper.ExecuteDatatable($"{ComandosSql.LibrosEvrera.ObtenerCarpetas()} WHERE Contrato={CarpetaDefault}{ComandosSql.LibrosEvrera.AgrupaCArpetas()}", CONFIG.SystemConnectionString)

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        Dim file_name As String = String.Empty
                        ' The identifier is taken from the first row of the folder query.
                        file_name = dt.Rows(0)("IdVenteEvente").ToString().Trim()
                        Sender.Controls.TableData = file_name
                        ' VB's + converts the numeric string for arithmetic, so "57" + 1 writes 58
                        ' as the next Consecutivo.
                        SqlHelper.ExecuteNonQuery($"UPDATE [Api_TerminosDePago] SET [Consecutivo]={file_name + 1} WHERE Contrato={CarpetaDefault}{ComandosSql.LibrosEvrera.AgrupaCArpetas()}", CONFIG.SystemConnectionString)
                    Else
                        MsgBox("No se encontro ningun cliente para dar de alta el libro.")
                    End If
                Else
                    MsgBox("No se ha establecido una carpeta por defecto que se utilizara para integrar los terminos de pago")
                End If
            End If
            ' Reached whether or not a number was assigned, so True means only that no exception
            ' occurred; the catch path returns the default False.
            Return True
        Catch ex As Exception
            MessageBox.Show("Error con el proceso de obtención del IdVenteEvente. => " & ex.Message)
        End Try
    End Function


End Class
