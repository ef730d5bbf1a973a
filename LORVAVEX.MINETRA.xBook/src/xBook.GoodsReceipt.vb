' Three shared functions react to an edit on the current row of a goods-receipt DataGridView. Each
' receives a record object, read through Fields (and, in SaveBookRow, also Detail and EmpFolio),
' plus the grid. Each rebuilds the same book document and compares its configured entry types
' (TIPO_ENTRADA, TIPO_ENTRADA_DEVOLUCION, TIPO_ENTRADA_CAT_CLAVES) with the document key to decide
' what to do. SaveBookRow fills quantity and catalog cells from the database, rejects a repeated
' Clave and may call CalculateRowAmounts. The two Validate functions check the captured quantity
' and copy it into Cant or CantRecibida. All three return True when the cast of tGrid throws; they
' show a message and return False on a failed check or an exception.
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]

Partial Public Class xBook
#Region "========= PRIVATE FUNCTIONS ============"

    ''' <summary>
    ''' Rutina para actualizar el control de cantidades disponibles para recibir
    ''' </summary>
    Private Shared Function SaveBookRow(ByVal rowRESFields As Object, ByVal tGrid As Object) As Boolean

        Dim dsGrid As System.Windows.Forms.DataGridView
        Dim rowData As System.Windows.Forms.DataGridViewRow
        Dim dRows As System.Data.DataTable
        Dim dt As System.Data.DataTable
        ' Filled from the document key; its HeaderTable first row supplies the CveDocto value that
        ' picks which of the three branches below run.
        Dim dsHead As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset  'Datatable
        Dim dsCatalogo As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset
        Dim doctoBok As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document  'recuperación del documento en BOOK

        Dim CveTrans As String
        Dim CantProgramada As Double = 0
        Dim CantRegistrada As Double = 0
        Dim Cantidad As Double = 0
        Dim qry As String = String.Empty
        Dim tableName As String = String.Empty
        Dim clavePed, CveBook, tableId As String
        Dim temp As String = String.Empty
        Dim CveDocto, CveAnteced As String
        Dim numDocto As Integer

        ' If the grid cast throws, the function returns True, so the caller treats the row as
        ' accepted without any lookup or check.
        Try
            dsGrid = CType(tGrid, DataGridView)
        Catch ex As Exception
            Return True
        End Try
        ' The book document is rebuilt on every call, and SetNumDocto(1) runs before dtEnc is
        ' read. The first row of dtEnc holds the entry-type keys compared in the branches below.
        doctoBok = New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook("RGMBK"))  'recupera la informacion del articulo en libro 
        doctoBok.SetNumDocto(1)

        CveDocto = rowRESFields.Fields.Item("CveDocto").ToString().Trim
        ' Both tests use Or, so both are evaluated. A missing key only shows a message: the
        ' function returns True and the edit is not blocked.
        If (CveDocto = String.Empty Or CveDocto = "(Todos)") Then
            MessageBox.Show("Debe indicar una clave de Pedido", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        Try
            ' Convert.ToString turns a Nothing or DBNull cell into an empty string. An empty Clave
            ' skips the whole block and falls through to Return False at the end.
            If Not String.IsNullOrEmpty(Convert.ToString(dsGrid.CurrentRow.Cells("Clave").Value)) Then
                If Not dsGrid.CurrentRow.Cells("Clave").Value.ToString.Trim = String.Empty Then
                    clavePed = dsGrid.CurrentRow.Cells("Clave").Value

                    ' A value that cannot be converted leaves Cantidad at 0, and the failure is
                    ' silently ignored.
                    Try
                        Cantidad = CType(dsGrid.CurrentRow.Cells("Cant").Value, Double)
                    Catch
                    End Try

                    'documento en eBook
                    '==================================================================================================
                    If rowRESFields.Fields IsNot Nothing Then
                        CveBook = rowRESFields.Fields.Item("CveDocto").ToString.Trim
                        If rowRESFields.Fields.Item("CveOrigen").ToString.Trim = String.Empty Then
                        End If
                        ' Single quotes in the key are doubled before being placed in the literal,
                        ' so O'Neil becomes O''Neil.
                        tableId = String.Format("SELECT CveDocto FROM {0} WHERE CveDocto='{1}'", "CveDocto", CveBook.Replace("'", "''"))
                        dsHead = New CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset("TableHead", tableId)

                        ' The missing-header case is thrown and caught here so the message can
                        ' include the query text; the function then returns False.
                        Try
                            If dsHead Is Nothing OrElse dsHead.HeaderTable.Rows.Count <= 0 Then
                                Throw New Exception(String.Format("El documento en BOOK {0}, no está definido.", CveBook))
                            End If
                        Catch ex As Exception
                            MsgBox(String.Format("Error: {0} {1}", ex.Message, tableId))
                            Return False
                        End Try
                        'actualizar el surtido cuando la entrada es emulada
                        If String.Compare(dsHead.HeaderTable.Rows(0).Item("CveDocto"), doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA"), True) = 0 Then
                            ' The table name comes from the first row of D_Config_Rec_DB. If there
                            ' is no row or the value is blank, tableName keeps its earlier value,
                            ' which is empty unless another branch already set it.
                            qry = "SELECT DB_DataComportTableName FROM D_Config_Rec_DB;"
                            dRows = SqlHelper.ExecuteDatatable(qry, CONFIG.SystemConnectionString)
                            If Not dRows Is Nothing AndAlso dRows.Rows.Count > 0 Then
                                If Not dRows.Rows(0).Item("DB_DataComportTableName").ToString.Trim = String.Empty Then
                                    tableName = dRows.Rows(0).Item("DB_DataComportTableName").ToString.Trim
                                End If
                            End If

                            qry = String.Format("SELECT Surtir FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                            temp = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                            dsGrid.CurrentRow.Cells("Surtir").Value = temp
                        End If

                        ' Return-entry branch: fills Surtir, CantidadProgramada and CantRegistrada
                        ' for the current row, using one scalar query per column on the same key.
                        If String.Compare(dsHead.HeaderTable.Rows(0).Item("CveDocto"), doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA_DEVOLUCION"), True) = 0 Then
                            'Aqui distruibuye las cantidades segun las recibop o programado
                            qry = "SELECT DB_DataComportTableName FROM D_Config_Rec_DB;"
                            dRows = SqlHelper.ExecuteDatatable(qry, CONFIG.SystemConnectionString)
                            If Not dRows Is Nothing AndAlso dRows.Rows.Count > 0 Then
                                If Not dRows.Rows(0).Item("DB_DataComportTableName").ToString.Trim = String.Empty Then
                                    tableName = dRows.Rows(0).Item("DB_DataComportTableName").ToString.Trim
                                End If
                            End If

                            qry = String.Format("SELECT Surtir FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                            temp = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                            dsGrid.CurrentRow.Cells("Surtir").Value = temp

                            qry = String.Format("SELECT CantidadProgramada FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                            ' The scalar result is converted implicitly to Double. A failed
                            ' conversion is caught by the outer handler, which reports the query
                            ' built on the line before.
                            CantProgramada = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                            dsGrid.CurrentRow.Cells("CantidadProgramada").Value = CantProgramada

                            qry = String.Format("SELECT Cant FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                            CantRegistrada = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                            dsGrid.CurrentRow.Cells("CantRegistrada").Value = CantRegistrada

                        End If

                        ' Catalog-keys branch: a lot/serial key (CveTrans) is required before any
                        ' lookup runs.
                        If String.Compare(dsHead.HeaderTable.Rows(0).Item("CveDocto"), doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA_CAT_CLAVES"), True) = 0 Then
                            CveTrans = rowRESFields.Fields.Item("CveTrans").ToString.Trim
                            If CveTrans = String.Empty Or CveTrans = "(Todos)" Then
                                MsgBox("Debe indicar una clave de Lote/Serie")
                                Return False
                            Else
                                qry = "SELECT DB_DataComportTableName FROM D_Config_Rec_DB;"
                                dRows = SqlHelper.ExecuteDatatable(qry, CONFIG.SystemConnectionString)
                                If Not dRows Is Nothing AndAlso dRows.Rows.Count > 0 Then
                                    If Not dRows.Rows(0).Item("DB_DataComportTableName").ToString.Trim = String.Empty Then
                                        tableName = dRows.Rows(0).Item("DB_DataComportTableName").ToString.Trim
                                    End If
                                End If

                                qry = String.Format("SELECT Surtir FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                                temp = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                                dsGrid.CurrentRow.Cells("Surtir").Value = temp
                                ' Only CatalogoDetalle from the first returned row is used. If
                                ' nothing matches clavePed plus CveTrans, CveCatalogo keeps its
                                ' current value.
                                dsCatalogo = New CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset("TableBody", "SELECT CatalogoDetalle FROM D_AuxVentas where CveDocto='" & clavePed.Replace("'", "''") & "' and Cve1Serie='" & CveTrans.Replace("'", "''") & "';")
                                If dsCatalogo IsNot Nothing AndAlso dsCatalogo.HeaderTable.Rows.Count > 0 Then
                                    dsGrid.CurrentRow.Cells("CveCatalogo").Value = dsCatalogo.HeaderTable.Rows(0).Item("CatalogoDetalle")
                                End If

                                ' A blank Detail.Multiple gives 0, which uses the plain
                                ' CantidadProgramada lookup; "3" gives 3. A non-numeric value
                                ' makes CInt throw into the outer handler.
                                numDocto = If(String.IsNullOrWhiteSpace(rowRESFields.Detail.Multiple), 0, CInt(rowRESFields.Detail.Multiple))
                                If numDocto = 0 Then
                                    qry = String.Format("SELECT CantidadProgramada FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                                    CantProgramada = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                                Else
                                    Dim FolioPedido As String = rowRESFields.EmpFolio.ToString()
                                    Dim EmpSecDocto As String = String.Empty
                                    ' Because of ISNULL(MAX(...),''), the query returns one row
                                    ' even when the folio has no documents. The empty string it
                                    ' returns sends control to the fallback lookup.
                                    qry = String.Format("SELECT ISNULL(MAX(EmpSecDocto),'') AS EmpSecDocto FROM RESRec_Documento Where EmpFolio ='{0}'", FolioPedido.Replace("'", "''"))
                                    dRows = SqlHelper.ExecuteDatatable(qry, CONFIG.SystemConnectionString)
                                    If dRows IsNot Nothing AndAlso dRows.Rows.Count > 0 AndAlso Not dRows.Rows(0).Item("EmpSecDocto").ToString.Trim = String.Empty Then
                                        EmpSecDocto = dRows.Rows(0).Item("EmpSecDocto").ToString.Trim
                                        Dim ArticuloTemporal As String = dsGrid.CurrentRow.Cells("Articulo").Value.ToString
                                        ' Looks up the document row for the latest sequence, the
                                        ' multiple number and the current row's Articulo, and
                                        ' keeps the first match.
                                        qry = String.Format("SELECT TOP 1 * FROM RESRec_Documento where EmpSecDocto='{0}' and NumDocto={1} and Articulo='{2}';", EmpSecDocto.Replace("'", "''"), numDocto, ArticuloTemporal.Replace("'", "''"))
                                        dt = SqlHelper.ExecuteDatatable(qry, CONFIG.SystemConnectionString)
                                        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                                            Dim Cve1Serie As String = dt.Rows(0).Item("Surtir").ToString.Trim
                                            ' Cant is used only when that row's Surtir equals
                                            ' clavePed. With "P-10" on both sides, CantProgramada
                                            ' takes Cant; on a mismatch it keeps its prior value,
                                            ' 0 at start.
                                            If clavePed = Cve1Serie Then
                                                CantProgramada = dt.Rows(0).Item("Cant").ToString.Trim
                                            End If
                                        Else
                                            qry = String.Format("SELECT CantidadProgramada FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                                            CantProgramada = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                                        End If
                                    Else
                                        qry = String.Format("SELECT CantidadProgramada FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                                        CantProgramada = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                                    End If
                                End If

                                ' Written once, whichever of the three sources produced
                                ' CantProgramada.
                                dsGrid.CurrentRow.Cells("CantidadProgramada").Value = CantProgramada
                                qry = String.Format("SELECT Cant FROM " & tableName & " where CveDocto='{0}';", clavePed.Replace("'", "''"))
                                CantRegistrada = SqlHelper.ExecuteScalar(qry, CONFIG.SystemConnectionString)
                                dsGrid.CurrentRow.Cells("CantRegistrada").Value = CantRegistrada

                            End If
                        End If

                        CveAnteced = rowRESFields.Fields.Item("CveAnteced").ToString.Trim
                        Try
                            For Each rowData In dsGrid.Rows
                                ' Scans every row except the current one for the same Clave,
                                ' skipping DBNull cells. With rows 0 and 2 both "A1" and row 2
                                ' current, row 0 is a match.
                                If rowData.Index <> dsGrid.CurrentRow.Index AndAlso Not IsDBNull(rowData.Cells("Clave").Value) AndAlso rowData.Cells("Clave").Value = clavePed Then
                                    If String.Compare(dsHead.HeaderTable.Rows(0).Item("CveDocto"), doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA_CAT_CLAVES"), True) = 0 AndAlso CveAnteced <> "(Todos)" Then
                                        Return True
                                    End If
                                    MsgBox(String.Format("La clave {0} ya fue capturada.", clavePed))
                                    Return False
                                End If
                            Next
                        Catch ex As Exception
                            ' qry holds the last query built earlier, not anything from the loop.
                            MsgBox(String.Format("Error: {0} {1}", ex.Message, qry))
                            Return False
                        End Try

                        ' CalculateRowAmounts runs only for the catalog-keys and return types. The
                        ' plain entry type reaches Return True without it.
                        If String.Compare(dsHead.HeaderTable.Rows(0).Item("CveDocto"), doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA_CAT_CLAVES"), True) = 0 Then
                            CalculateRowAmounts(rowRESFields, tGrid)
                        End If
                        If String.Compare(dsHead.HeaderTable.Rows(0).Item("CveDocto"), doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA_DEVOLUCION"), True) = 0 Then
                            CalculateRowAmounts(rowRESFields, tGrid)
                        End If
                        Return True
                    End If
                    ' Reached when Fields is Nothing; control then falls through to Return False.
                    MessageBox.Show(String.Format("No se encontró información de {0}.", "RES"))
                End If
            End If


        Catch ex As Exception
            ' Any exception in the block, including implicit conversions of query results, is
            ' shown with the last query text, and the function returns False.
            MsgBox(String.Format("Error: {0} {1}", ex.Message, qry))
        End Try
        Return False
    End Function

    Private Shared Function ValidateRowAmount(ByVal rowRESFields As Object, ByVal tGrid As Object) As Boolean

        Dim dsGrid As System.Windows.Forms.DataGridView
        Dim doctoBok As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document
        Dim cveDocto As String
        Dim cveAnteced As String

        Try
            dsGrid = CType(tGrid, DataGridView)
        Catch ex As Exception
            Return True
        End Try

        Try
            Dim dt, dtOriginal As New DataTable
            cveDocto = rowRESFields.Fields.Item("CveDocto").ToString.Trim
            cveAnteced = rowRESFields.Fields.Item("CveAnteced").ToString.Trim

            doctoBok = New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook("RGMBK"))  'recupera la informacion del articulo en libro 
            doctoBok.SetNumDocto(1)
            ' Uses = on the dtEnc field, not the ignore-case String.Compare used in SaveBookRow.
            ' All conditions are AndAlso, so the row checks are skipped when dtEnc is Nothing or
            ' empty.
            If doctoBok.dtEnc IsNot Nothing AndAlso doctoBok.dtEnc.Rows.Count > 0 AndAlso doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA_DEVOLUCION") = cveDocto AndAlso Not String.IsNullOrEmpty(dsGrid.CurrentRow.Cells("CantEntrada").Value) AndAlso Not dsGrid.CurrentRow.Cells("CantEntrada").Value.ToString.Trim = String.Empty Then
                Dim Cant As Double = 0
                Dim Minimo As Double = 0
                Dim Maximo As Double = 0
                Dim Actual As Double = 0
                ' Each of these cells is converted to Double. A DBNull or non-numeric value throws
                ' into the handler below, which fails the row.
                Minimo = CType(dsGrid.CurrentRow.Cells("CantMinima").Value, Double)
                Maximo = CType(dsGrid.CurrentRow.Cells("CantMaxima").Value, Double)
                Actual = CType(dsGrid.CurrentRow.Cells("CantActual").Value, Double)
                Cant = CType(dsGrid.CurrentRow.Cells("CantEntrada").Value, Double)
                ' CantEntrada -2 is rejected; 0 passes.
                If Cant < 0 Then
                    MsgBox("Cantidad recibida no debe ser menor a 0")
                    Return False
                End If
                If cveAnteced = "(Todos)" Then
                    dsGrid.CurrentRow.Cells("Cant").Value = Cant
                End If
            End If
            Return True
        Catch ex As Exception
            MsgBox(String.Format("Error: {0} - ", ex.Message))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Applies only to the plain entry type, and only when the CantOriginal column is visible and
    ''' both CantCaptura and Cant are non-empty. It checks the captured quantity against a minimum
    ''' and maximum adjusted by what was already received, then copies it to CantRecibida.
    ''' </summary>
    Private Shared Function ValidateRowValues(ByVal rowRESFields As Object, ByVal tGrid As Object) As Boolean

        Dim dsGrid As System.Windows.Forms.DataGridView
        Dim doctoBok As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document
        Dim cveDocto As String

        Try
            dsGrid = CType(tGrid, DataGridView)
        Catch ex As Exception
            Return True
        End Try

        Try
            Dim dt, dtOriginal As New DataTable
            cveDocto = rowRESFields.Fields.Item("CveDocto").ToString.Trim

            doctoBok = New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook("RGMBK"))  'recupera la informacion del articulo en libro 
            doctoBok.SetNumDocto(1)
            If doctoBok.dtEnc IsNot Nothing Then
                ' When the type does not match, the column is hidden or either cell is empty,
                ' nothing is checked and the function returns True.
                If doctoBok.dtEnc.Rows.Count > 0 AndAlso doctoBok.dtEnc.Rows(0).Item("TIPO_ENTRADA") = cveDocto AndAlso dsGrid.Columns("CantOriginal").Visible AndAlso Not String.IsNullOrEmpty(dsGrid.CurrentRow.Cells("CantCaptura").Value) AndAlso Not dsGrid.CurrentRow.Cells("CantCaptura").Value.ToString.Trim = String.Empty AndAlso Not String.IsNullOrEmpty(dsGrid.CurrentRow.Cells("Cant").Value) AndAlso Not dsGrid.CurrentRow.Cells("Cant").Value.ToString.Trim = String.Empty Then
                    Dim Cant As Double = 0
                    Dim Original As Double = 0
                    Dim Minimo As Double = 0
                    Dim Maximo As Double = 0
                    Dim Actual As Double = 0
                    Original = CType(dsGrid.CurrentRow.Cells("CantOriginal").Value, Double)
                    Actual = CType(dsGrid.CurrentRow.Cells("CantActual").Value, Double)
                    Cant = CType(dsGrid.CurrentRow.Cells("CantCaptura").Value, Double)
                    If Cant < 0 Then
                        MsgBox("Cantidad recibida no debe ser menor a 0")
                        Return False
                    End If
                    Minimo = CType(dsGrid.CurrentRow.Cells("CantMinima").Value, Double)
                    Maximo = CType(dsGrid.CurrentRow.Cells("CantMaxima").Value, Double)
                    ' The range check runs only when both limits are positive. If either limit is
                    ' 0 or negative, any non-negative quantity is accepted.
                    If Minimo > 0 AndAlso Maximo > 0 Then
                        ' The quantity is adjusted by Actual minus Original. With Original 10,
                        ' Actual 25 and Cant 5, the adjusted value is 5+15=20. With Minimo 18 and
                        ' Maximo 30 it passes; with Maximo 18 it fails and the message shows
                        ' 18-15=3.
                        If Cant + (Actual - Original) < Minimo Then
                            MsgBox("Cantidad recibida no debe ser mayor a la pendiente " & (Minimo - (Actual - Original)).ToString & " (mínimo)")
                            Return False
                        End If
                        If Cant + (Actual - Original) > Maximo Then
                            MsgBox("Cantidad recibida no debe ser mayor a la pendiente " & (Maximo - (Actual - Original)).ToString & " (máximo)")
                            Return False
                        End If
                    End If
                    ' The captured quantity is copied to CantRecibida once the sign and range
                    ' checks have passed.
                    dsGrid.CurrentRow.Cells("CantRecibida").Value = Cant
                End If
            End If
            ' Also reached when dtEnc is Nothing or the entry type does not match, so those cases
            ' count as valid.
            Return True
        Catch ex As Exception
            ' Conversion errors from the Cant* cells end here. The message omits the query text,
            ' unlike SaveBookRow.
            MsgBox(String.Format("Error: {0} - ", ex.Message))
        End Try
        Return False
    End Function

#End Region
End Class
