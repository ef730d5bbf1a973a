Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CS
Imports LORVAVEX.MINETRA.LogicLayer.BusinessLayer
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Datasets

Partial Public Class xBook
    ''' <summary>
    ''' Fills and checks the current row of a fixed-asset grid against a ledger table whose database
    ''' name comes from the global parameters procedure. Each of the three row functions casts the
    ''' grid to DataGridView and returns True if the cast fails. Each then reads the ledger code
    ''' from the current row and rejects a code that another row already uses. Finally it reads the
    ''' matching PARLIB row. ValidateItemRowCode sets the unit cost and quantity, and it calls
    ''' PromptForQuantity when the cost is zero. ValidateItemBalance sets the quantity still
    ''' available after what a temporary table already holds. SaveBookDocument inserts a link
    ''' record, writes the item code and item cost, then hands off to ProcessOutputLines.
    ''' </summary>
    Private Shared Function ValidateItemRowCode(item As Object, grid As Object) As Boolean
        Dim dgv As DataGridView
        Try
            ' A grid object that is not a DataGridView makes validation pass rather than block the
            ' edit.
            dgv = CType(grid, DataGridView)
        Catch ex As Exception
            Return True
        End Try

        Dim book As String
        Try
            ' Convert.ToString turns Nothing and DBNull into an empty string, so a row without a
            ' ledger code skips every check and returns True.
            If Not String.IsNullOrEmpty(Convert.ToString(dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value)) Then
                If dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value.ToString().Trim() <> String.Empty Then
                    book = dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value
                    Try
                        Dim nu_valor As Double = dgv.CurrentRow.Cells("BOOOKValorNeto").Value
                    Catch iex As Exception

                    End Try

                    ' Check contable Book Duplicated
                    Try
                        ' Every other row is compared to the current row's code, and rows holding
                        ' DBNull are skipped. On a match the current cell is cleared, so the user
                        ' has to enter a different code.
                        For Each row As DataGridViewRow In dgv.Rows
                            If Not row.Index = dgv.CurrentRow.Index Then
                                If Not IsDBNull(row.Cells("BOOOKCodigoLibroContable").Value) Then
                                    If row.Cells("BOOOKCodigoLibroContable").Value = book Then
                                        MsgBox(String.Format("El libro contable {0} ya existe. Intente con otro.", book))
                                        dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value = String.Empty
                                        Return False
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox(String.Format("Ocurrio el siguiente error al comprobar el libro contable: {0}", ex.Message))
                        Return False
                    End Try

                    Dim dt As DataTable
                    Dim dt2 As DataTable
                    ' Only the first row's BOOKTableParameter is used. If that value is empty, or
                    ' there is no row, the lookup is skipped and the function returns True.
                    dt = SqlHelper.ExecuteDatatable("P_BOOK_TABLE_GLOBALPARAMETERS_GET", config.SystemConnectionString)

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        If Not dt.Rows(0)("BOOKTableParameter").ToString().Trim() = String.Empty Then
                            Dim book_number As Long
                            ' A code that does not parse as a Long returns False before any query
                            ' runs. Only numeric codes reach the unquoted LC comparison below.
                            If Not Long.TryParse(book, book_number) Then Return False
                            ' The parameter value is followed by two dots, so it names the
                            ' database that holds PARLIB, with the default schema.
                            dt2 = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM " & dt.Rows(0)("BOOKTableParameter").ToString().Trim() & "..PARLIB WHERE LC = {0}", book), config.SystemConnectionString)
                            Dim row As DataRow
                            If dt2 IsNot Nothing AndAlso dt2.Rows.Count > 0 Then

                                row = dt2.Rows(0)

                                ' The cost starts as the whole VALOR and becomes VALOR divided by
                                ' NDOCTOS when NDOCTOS is positive. For example, VALOR 1000 and
                                ' NDOCTOS 3 give 333.33333, rounded to five decimals.
                                dgv.CurrentRow.Cells("BOOOKCostoUnitario").Value = CDbl(row("VALOR").ToString)
                                If CDbl(row("NDOCTOS")) > 0 Then dgv.CurrentRow.Cells("BOOOKCostoUnitario").Value = Math.Round(row("VALOR") / row("NDOCTOS"), 5)
                                ' A cost of zero at this point sends the user to
                                ' PromptForQuantity, which only returns once a positive cost has
                                ' been written to the cell.
                                If dgv.CurrentRow.Cells("BOOOKCostoUnitario").Value = 0 Then
                                    PromptForQuantity(dgv)
                                End If
                                ' The quantity is copied from NDOCTOS even when the cost came from
                                ' the prompt.
                                dgv.CurrentRow.Cells("BOOOKCantidadEntra").Value = row("NDOCTOS")

                            Else
                                ' A ledger code with no PARLIB row fails validation.
                                Return False

                            End If

                        End If

                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' After the message, execution reaches End Function without a Return, so the result is
            ' False.
            MsgBox(String.Format("Se presentó el siguiente error:{0}", ex.Message))

        End Try


    End Function
    ''' <summary>
    ''' Asks for the unit cost and calls itself again until the input is a positive number. Empty
    ''' input, which includes Cancel, repeats the question. Text that CDbl cannot convert throws,
    ''' and the caller's Catch handles it.
    ''' </summary>
    Private Shared Sub PromptForQuantity(dgv As DataGridView)
        Dim val_cos As Double
        Dim str As String = InputBox("Por favor confirme el valor unitario del activo", "Confirmar Valor Unitario", dgv.CurrentRow.Cells("BOOOKCostoUnitario").Value)
        If str = String.Empty Then
            MsgBox("El costo del activo diferido no puede ser cero.")
            PromptForQuantity(dgv)
        Else
            val_cos = CDbl(str)
            If val_cos <= 0 Then
                MsgBox("El costo del activo no puede ser 0 o negativo. Por favor confirme el valor unitario.")
                PromptForQuantity(dgv)
            Else
                dgv.CurrentRow.Cells("BOOOKCostoUnitario").Value = val_cos
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the same code, duplicate and PARLIB checks as ValidateItemRowCode. It then requires
    ''' NDOCTOS to be positive and sets the quantity to what remains after earlier entries.
    ''' </summary>
    Private Shared Function ValidateItemBalance(item As Object, grid As Object) As Boolean
        Dim dgv As DataGridView
        Try
            dgv = CType(grid, DataGridView)
        Catch ex As Exception
            Return True
        End Try

        Dim book As String
        Try
            If Not String.IsNullOrEmpty(Convert.ToString(dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value)) Then
                If dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value.ToString().Trim() <> String.Empty Then
                    book = dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value

                    ' Check contable Book Duplicated
                    Try
                        For Each row As DataGridViewRow In dgv.Rows
                            If Not row.Index = dgv.CurrentRow.Index Then
                                If Not IsDBNull(row.Cells("BOOOKCodigoLibroContable").Value) Then
                                    If row.Cells("BOOOKCodigoLibroContable").Value = book Then
                                        MsgBox(String.Format("El libro contable {0} ya existe. Intente con otro.", book))
                                        dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value = String.Empty
                                        Return False
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox(String.Format("Ocurrio el siguiente error al comprobar el libro contable: {0}", ex.Message))
                        Return False
                    End Try

                    Dim dt As DataTable
                    Dim dt2 As DataTable
                    dt = SqlHelper.ExecuteDatatable("P_BOOK_TABLE_GLOBALPARAMETERS_GET", config.SystemConnectionString)

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        If Not dt.Rows(0)("BOOKTableParameter").ToString().Trim() = String.Empty Then
                            Dim book_number As Long
                            If Not Long.TryParse(book, book_number) Then Return False
                            dt2 = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM " & dt.Rows(0)("BOOKTableParameter").ToString().Trim() & "..PARLIB WHERE LC = {0}", book), config.SystemConnectionString)
                            Dim row As DataRow
                            If dt2 IsNot Nothing AndAlso dt2.Rows.Count > 0 Then

                                row = dt2.Rows(0)
                                ' A PARLIB row with NDOCTOS of zero or less is reported and
                                ' rejected instead of prompting for a cost.
                                If row("NDOCTOS") > 0 Then
                                    dgv.CurrentRow.Cells("UNI").Value = row("UNI")
                                    dgv.CurrentRow.Cells("BOOOKCostoUnitario").Value = Math.Round(row("VALOR") / row("NDOCTOS"), 5)
                                    ' Sums the quantities already recorded for this code in the
                                    ' global temporary table. That table must exist on the
                                    ' connection, or the query throws into the Catch below.
                                    Dim obj_res As Object = SqlHelper.ExecuteScalar(String.Format("SELECT SUM({1}) FROM {0} WHERE BOOOKCodigoLibroContable = '{2}'", "##Cur_Resumen_Document_ByNumber", "BOOOKCantidadEntra", book), config.SystemConnectionString)
                                    ' A missing or DBNull sum, which happens when no rows match,
                                    ' counts as zero.
                                    Dim val_res As Double = If(obj_res Is Nothing OrElse IsDBNull(obj_res), 0.0, CDbl(obj_res))

                                    ' The quantity is the remaining balance. With NDOCTOS 10 and 4
                                    ' already recorded, the cell gets 6.
                                    dgv.CurrentRow.Cells("BOOOKCantidadEntra").Value = row("NDOCTOS") - val_res
                                Else
                                    MsgBox(String.Format("El libro contable {0} tiene cantidad 0 ({1}). Por favor corrija antes de cargar.", book, row("NDOCTOS").ToString))
                                    Return False

                                End If

                            Else
                                Return False

                            End If

                        End If

                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' As above, reaching End Function after the message returns False.
            MsgBox(String.Format("Se presentó el siguiente error:{0}", ex.Message))

        End Try


    End Function
    Private Shared Function SaveBookDocument(item As Object, grid As Object) As Boolean
        Dim dgv As DataGridView

        Dim book As String
        Dim param_table As String = String.Empty
        Dim prefix_item_code As String = String.Empty
        Dim Valor_anual As Double = 0
        Dim command As String = String.Empty

        Try
            dgv = CType(grid, DataGridView)
        Catch ex As Exception
            ' As in the validators, a grid that is not a DataGridView returns True without saving.
            Return True
        End Try

        Dim cls_doc As New CLS_Book
        Dim cls_dc As New CLS_Book_Document(cls_doc.GetBook("16"))
        cls_dc.SetNumDocto(1)

        Dim dc_item_id As String = item.Row.Item("item_id").ToString().Trim()

        ' An empty item id or the placeholder text Item means no asset was chosen. A message is
        ' shown, but True is returned, so the caller continues without a save.
        If dc_item_id = String.Empty Or dc_item_id = "Item" Then
            MessageBox.Show("Imposible culminar la operación, no se han seleccionado bienes.", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        Try
            ' Unlike the validators, an empty ledger code here falls through to End Function and
            ' returns False.
            If Not String.IsNullOrEmpty(Convert.ToString(dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value)) Then
                If dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value.ToString().Trim() <> String.Empty Then
                    book = dgv.CurrentRow.Cells("BOOOKCodigoLibroContable").Value
                    Try
                        Dim nu_valor As Double = dgv.CurrentRow.Cells("BOOOKValorNeto").Value
                    Catch iex As Exception

                    End Try

                    If item.Row IsNot Nothing Then
                        Dim str_item_id As String = item.Row.Item("item_id").ToString().Trim()
                        Dim str_item_type As String = item.Row.Item("item_type").ToString().Trim()
                        If str_item_type = String.Empty Then
                            str_item_type = "Item"
                        End If

                        Dim str_filter As String = String.Format("{0} = {1}", "item_id", str_item_id)
                        Try
                            ' This confirms that the item exists. With no header row, Rows(0)
                            ' throws, and the filter text is shown together with the error.
                            Dim str_header As String = New CLS_BookDataset("P_BOOK_ITEM_GET", str_filter).HeaderTable.Rows(0)("item_code")
                        Catch ex As Exception
                            MsgBox(String.Format("Ocurrió el siguiente error al consultar el bien: {0} ({1})", ex.Message, str_filter))
                            Return False
                        End Try

                        command = "P_BOOK_TABLE_GLOBALPARAMETERS_GET"
                        Dim dt_params As DataTable = SqlHelper.ExecuteDatatable(command, config.SystemConnectionString)
                        If dt_params IsNot Nothing AndAlso dt_params.Rows.Count > 0 Then
                            If Not dt_params.Rows(0)("BOOKTableParameter").ToString().Trim() = String.Empty Then
                                param_table = dt_params.Rows(0)("BOOKTableParameter").ToString().Trim()
                            End If

                        End If

                        ' A non-numeric code returns False before the duplicate check and before
                        ' any insert.
                        Dim book_number As Long
                        If Not Long.TryParse(book, book_number) Then Return False

                        ' Check contable Book Duplicated
                        Try
                            ' Same duplicate scan as the validators, except that the current cell
                            ' is not cleared on a match.
                            For Each row As DataGridViewRow In dgv.Rows
                                If Not row.Index = dgv.CurrentRow.Index Then
                                    If Not IsDBNull(row.Cells("BOOOKCodigoLibroContable").Value) Then
                                        If row.Cells("BOOOKCodigoLibroContable").Value = book Then
                                            MsgBox(String.Format("El libro contable {0} ya existe. Intente con otro.", book))
                                            Return False
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox(String.Format("Ocurrio el siguiente error al comprobar el libro contable: {0}", ex.Message, command))
                            Return False
                        End Try

                        ' The link record is inserted before the PARLIB reads. A False result or
                        ' an error after this point leaves that record in place.
                        command = String.Format(SQLQuerys.SqlInsertPar_Lib_Ext, str_item_type, book, str_item_id)

                        ' Execute Para_Lib_Ext insertion query
                        Dim insert_result As Double = CDbl(SqlHelper.ExecuteScalar(command, config.SystemConnectionString))

                        command = String.Format("SELECT VALOR FROM " & param_table & "..PARLIB WHERE LC = {0}", book)

                        ' CDbl of the scalar throws into the outer Catch when no PARLIB row
                        ' matches.
                        Valor_anual = CDbl(SqlHelper.ExecuteScalar(command, config.SystemConnectionString))

                        command = String.Format("SELECT BOOOKConsecutivoItemCode FROM " & param_table & "..PARLIB WHERE LC = {0}", book)

                        ' The consecutive item-code value from PARLIB becomes the row's item code.
                        prefix_item_code = SqlHelper.ExecuteScalar(command, config.SystemConnectionString)

                        dgv.CurrentRow.Cells("BOOOKCodigoItem").Value = prefix_item_code

                        command = String.Format("SELECT * FROM " & param_table & "..PARLIB WHERE LC = {0}", book)

                        Dim dt2 As DataTable = SqlHelper.ExecuteDatatable(command, config.SystemConnectionString)

                        If dt2 IsNot Nothing AndAlso dt2.Rows.Count > 0 Then
                            Dim row As DataRow = dt2.Rows(0)
                            ' The item cost is VALOR divided by NDOCTOS when NDOCTOS is positive,
                            ' and otherwise the whole VALOR. Both branches then run
                            ' ProcessOutputLines with the same item and grid.
                            If CDbl(row("NDOCTOS")) > 0 Then
                                dgv.CurrentRow.Cells("BOOOKCostoItem").Value = Math.Round(CDbl(row("VALOR")) / CDbl(row("NDOCTOS")), 5)
                                ProcessOutputLines(item, grid)
                            Else
                                dgv.CurrentRow.Cells("BOOOKCostoItem").Value = Math.Round(CDbl(row("VALOR")), 5)
                                ProcessOutputLines(item, grid)
                            End If
                        Else
                            ' A missing PARLIB row at this stage returns False after the insert
                            ' and the item-code write have already happened.
                            Return False

                        End If

                        Return True
                    End If
                    MessageBox.Show(String.Format("No se encontró información del {0}.", "bien seleccionado"))
                End If
            End If

        Catch ex As Exception
            ' The command text is passed but not used by the format string. After the message the
            ' function returns False by reaching End Function.
            MsgBox(String.Format("Se produjo el siguiente error al validar el libro: {0}", ex.Message, command))

        End Try
    End Function
End Class
