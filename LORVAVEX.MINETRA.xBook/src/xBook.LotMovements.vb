' Validates the current row of a grid that refers to an application-file signature, and fills
' stock and quantity cells from lot and document tables as it goes. ValidateEntry reads the row,
' looks up the document alias for the movement held in the form's data context, and sums lot
' quantities in the principal warehouse's lots table. It then rejects a signature repeated on
' another row and, for the SP02 and FV02 aliases, caps the requested quantity at what is still
' available. QuoteSqlIdentifier wraps the warehouse code so it can serve as a table name in the
' existence query. The function returns True on the early exits and after every check passes, and
' False on each rejection and after any caught error.
Imports System.Globalization
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Datasets

Partial Public Class xBook

    ''' <summary>
    ''' Wraps a name in square brackets and doubles each closing bracket inside it, so the whole
    ''' text stays one identifier; for example a]b becomes [a]]b]. A null name throws at Replace.
    ''' </summary>
    Private Shared Function QuoteSqlIdentifier(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' frm and dgd are untyped, so every member call on frm is late-bound and fails at run time if
    ''' the object lacks that member. Checks run in a fixed order: grid and movement guards, stock
    ''' lookups, the duplicate scan, then the alias-specific quantity caps. An earlier Return False
    ''' skips all later checks. Paths that reach the end without a Return yield the Boolean default,
    ''' False.
    ''' </summary>
    Private Shared Function ValidateEntry(ByVal frm As Object, ByVal dgd As Object) As Boolean
        Dim dgdLista As DataGridView
        ' Anything that is not a DataGridView is let through with True, since there is then no row
        ' to validate.
        Try
            dgdLista = CType(dgd, DataGridView)
        Catch ex As Exception
            Return True
        End Try

        ' Definición de variables
        Dim strFirmaArchivo As String
        Dim strFirmaSql As String
        Dim strTable As String          ' Nombre de la tabla a revisar
        Dim dblCantidadMax As Double = 0
        Dim strTipoMov As String
        Dim strBodega As String
        Dim dblSaldo As Double = 0
        Dim dblNumDoctoBod As Double = 0
        Dim strDatoLote As String = String.Empty
        Dim dblSaldoBod As Double = 0
        Dim dblSaldoxFirma As Double = 0
        Dim str_Cadena As String
        Dim strNumDoctoAlias As String
        Dim sqlDatos As String = String.Empty
        Dim strBodegaPrincipal As String = String.Empty
        Dim _Existencia As String
        Dim dtPrincipal As DataTable
        Dim dtExist As DataTable
        Dim rwExist As DataRow
        Dim dtAplicado As DataTable
        Dim rwAplicado As DataRow
        Dim dblCantidadDocto1 As Double
        Dim dblCantidadAplicada1 As Double
        Dim dblDisponible1 As Double
        Dim dblCantidadDocto2 As Double
        Dim dblCantidadAplicada2 As Double
        Dim dblDisponible2 As Double
        Dim dblCantidadDocto3 As Double
        Dim dblCantidadAplicada3 As Double
        Dim dblDisponible3 As Double
        Dim dblCosto As Double
        Dim intNumDoctoEnt As Integer
        Dim intNumDocto1 As Integer
        Dim intNumDocto2 As Integer
        Dim intNumDocto3 As Integer
        Dim intNumDocto4 As Integer
        Dim intNumDocto5 As Integer

        ' Obtener el objeto que guarda las propiedades del documento
        Dim objDoctoExis As New CLS_Book_Document(New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook("CLS_GRID_BeforeCellChange"))
        ' The header rows in objDoctoExis.dtEnc are read later by both alias branches to obtain
        ' the movement numbers they compare against.
        objDoctoExis.SetNumDocto(1)

        ' This read happens outside every Try block, so any exception from it propagates to the
        ' caller rather than being reported here.
        Dim intTipoMov As String = frm.DataContext.GetDataContext("@NumDocto").ToString().Trim
        ' Or evaluates both comparisons. An empty value or -1 means no movement is active, and the
        ' row is accepted without any check.
        If (intTipoMov = String.Empty) Or (intTipoMov = "-1") Then
            MessageBox.Show("No ha seleccionado ninguna acción a ejecutar (Entrada/Salida), haga clic en el botón (Nuevo) o (Editar)" & _
                            " para habilitar las opciones de edición del documento.", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If
        Try
            ' Convert.ToString turns DBNull or Nothing into an empty string, and the trimmed test
            ' below also excludes a signature made only of spaces. A blank signature skips every
            ' check, and the function ends with False.
            If Not String.IsNullOrEmpty(Convert.ToString(dgdLista.CurrentRow.Cells("FCH_ArchivoAplicacion").Value)) Then
                If dgdLista.CurrentRow.Cells("FCH_ArchivoAplicacion").Value.ToString.Trim <> String.Empty Then
                    ' Firma de archivo de la aplicación
                    strFirmaArchivo = CType(dgdLista.CurrentRow.Cells("FCH_ArchivoAplicacion").Value, String)
                    ' Single quotes are doubled so the signature can be placed inside the quoted
                    ' SQL literals below; A'1 becomes A''1.
                    strFirmaSql = strFirmaArchivo.Replace("'", "''")
                    ' Cantidad a procesar (Grid)
                    Try
                        ' The cell value is converted late-bound. An empty, DBNull or non-numeric
                        ' value throws, and the requested quantity then becomes 0.
                        dblCantidadMax = dgdLista.CurrentRow.Cells("FCH_CA").Value
                    Catch
                        dblCantidadMax = 0
                    End Try


                    ' ENTRADAS y SALIDAS
                    If Not frm.DataContext Is Nothing Then
                        strTipoMov = frm.DataContext.GetDataContext("@NumDocto").ToString().Trim
                        strBodega = frm.DataContext.GetDataContext("CLS_GRID_BeforeCellChange-Bodega").ToString().Trim

                        ' A blank warehouse becomes -1, so the bracketed table name in the
                        ' existence query is never empty.
                        If strBodega = String.Empty Then strBodega = "-1"

                        ' The first comma-separated part names the parameter, and the rest is the
                        ' query against tblDoctos, keyed by the movement with its quotes doubled.
                        str_Cadena = String.Format("{0},Select NumeroDoctoEncoded,NumeroDoctoAlias from tblDoctos where sqlTable='{1}'", "@NumDocto", strTipoMov.Replace("'", "''"))
                        Try
                            ' If the query returns no row, Rows(0) throws, and the method stops
                            ' with False after showing the query text.
                            strNumDoctoAlias = CType(New CLS_BookDataset("dsBookDataset", str_Cadena).HeaderTable.Rows(0).Item("NumeroDoctoAlias"), String)
                        Catch ex As Exception
                            MsgBox(String.Format("Error al obtener el objeto de datos DSBookDataset" & vbNewLine & "Mensaje de error: {0}" & vbNewLine & " con la cadena {1}", ex.Message, str_Cadena))
                            Return False
                        End Try

                        ' Obtener la bodega principal
                        sqlDatos = "Select Cat_InventarioBodegas.NumCia,Cat_InventarioBodegas.CodBodega,BodegaPrincipal=Case when " + _
                                   "RTRIM(LTRIM(Cat_InventarioBodegas.CodBodega))=RTRIM(LTRIM(SYS_Companias.Gar_BodegaRefacciones)) Then 1 Else 0 End from Cat_InventarioBodegas,SYS_Companias where " + _
                                   "Cat_InventarioBodegas.status='O' AND Cat_InventarioBodegas.NumCia=SYS_Companias.NumCia AND " + _
                                   "RTRIM(LTRIM(Cat_InventarioBodegas.CodBodega))=RTRIM(LTRIM(SYS_Companias.Gar_BodegaRefacciones))"

                        dtPrincipal = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                        If dtPrincipal IsNot Nothing Then
                            If dtPrincipal.Rows.Count > 0 Then
                                ' Only the first row is used. With no row or a blank code,
                                ' strBodegaPrincipal stays empty, and the lot table names built
                                ' below reduce to the bare _lotes suffix.
                                If dtPrincipal.Rows(0).Item("CodBodega").ToString.Trim <> String.Empty Then strBodegaPrincipal = dtPrincipal.Rows(0).Item("CodBodega").ToString.Trim
                            End If
                        End If

                        ' Existencia del documento
                        dblNumDoctoBod = 0
                        Dim dblTipoMovSql As Double
                        ' Only a numeric movement reaches the existence query; otherwise
                        ' dblNumDoctoBod stays 0. The invariant culture writes the number with a
                        ' dot as decimal separator whatever the regional settings, so 12.5 stays
                        ' 12.5 rather than 12,5.
                        If Double.TryParse(strTipoMov, dblTipoMovSql) Then
                            sqlDatos = String.Format("Select sum(cantidad) as Existencia from {0} where Minimo<=0 and Archivo_Aplicacion='{1}'  and NumeroDocto={2}", QuoteSqlIdentifier(strBodega), strFirmaSql, dblTipoMovSql.ToString(CultureInfo.InvariantCulture))

                            Try
                                ' A NULL sum or a failed query is swallowed here, leaving
                                ' dblNumDoctoBod at 0.
                                dblNumDoctoBod = CType(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString), Double)
                            Catch
                            End Try
                        End If

                        ' Suma de las cantidades de los lotes
                        sqlDatos = String.Format("Select Sum(Cantidad) Sum_Cantidad_Lotes from " + strBodegaPrincipal + "_lotes where Archivo_Aplicacion='{0}'", strFirmaSql)

                        Try
                            ' Falls back to 0 in the same way when no lot row matches the
                            ' signature.
                            dblSaldo = CType(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString), Double)
                        Catch
                            dblSaldo = 0
                        End Try

                        sqlDatos = String.Format("" + strBodegaPrincipal + "_lotes where Archivo_Aplicacion='{0}'", strFirmaSql)
                        strDatoLote = CType(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString), String)
                        ' The scalar read just above is written into the current row before any
                        ' later check can reject it, so it stays even when the function returns
                        ' False.
                        dgdLista.CurrentRow.Cells("").Value = strDatoLote

                        sqlDatos = String.Format("Select sum(cantidad) as SaldoBodega from " + strBodegaPrincipal + "_lotes where Archivo_Aplicacion='{0}'", strFirmaSql)
                        ' Unlike the earlier sum, this lookup and the next one sit outside a local
                        ' Try. A conversion failure therefore jumps to the outer handler, which
                        ' shows the last SQL text and ends with False.
                        dblSaldoBod = CType(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString), Double)

                        ' Obtener el valor del saldo de acuerdo con la
                        ' firma del archivo de aplicación
                        '------------------------------------------------------------------
                        sqlDatos = String.Format("Select sum(cantidad) as SaldoxArchivoBodega from " + strBodegaPrincipal + "_lotes where Archivo_Aplicacion='{0}'", strFirmaSql)
                        dblSaldoxFirma = CType(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString), Double)

                        strTable = Functions.GetHeaderTableName("")
                        _Existencia = frm.DataContext.GetDataContext("").ToString().Trim

                        ' When no header table name comes back, both stock cells are refreshed.
                        ' Otherwise they are written only while the data-context value read just
                        ' above is empty, so an existing value leaves them unchanged.
                        If String.IsNullOrEmpty(strTable) Then
                            dgdLista.CurrentRow.Cells("FCH_ExistenciaBodegaPrincipal").Value = dblSaldoBod
                            dgdLista.CurrentRow.Cells("FCH_ExistenciaLoteSeleccionado").Value = dblSaldoxFirma
                        Else
                            ' Considerar el siguiente procedimiento para trabajar
                            ' a nivel de detalle en el grid
                            '----------------------------------------------------------------
                            If _Existencia.Length = 0 Then
                                dgdLista.CurrentRow.Cells("FCH_ExistenciaBodegaPrincipal").Value = dblSaldoBod
                                dgdLista.CurrentRow.Cells("FCH_ExistenciaLoteSeleccionado").Value = dblSaldoxFirma
                            End If
                        End If

                        ' Verificar aquí que no exista un FCH_ArchivoAplicacion duplicado
                        Dim objDgr As DataGridViewRow
                        Try
                            ' Each other row is compared with the current signature, and the first
                            ' match shows a message and returns False. Rows holding DBNull are
                            ' skipped. The untyped comparison treats an unset cell as an empty
                            ' string, which cannot equal the non-blank signature.
                            For Each objDgr In dgdLista.Rows
                                ' La comparación se debe hacer si y sólo si el movimiento que se va a comparar
                                ' es diferente al actual
                                If objDgr.Index <> dgdLista.CurrentRow.Index Then
                                    If Not (IsDBNull(objDgr.Cells("FCH_ArchivoAplicacion").Value)) Then
                                        If objDgr.Cells("FCH_ArchivoAplicacion").Value = strFirmaArchivo Then
                                            MsgBox(String.Format("El código de anula '{0}' ya existe en el" & vbNewLine & _
                                                   "documento actual, verifique y vuelva a intentarlo", strFirmaArchivo))
                                            Return False
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox(String.Format("Error al buscar un registro duplicado" & vbNewLine & "Mensaje de error: {0}" & vbNewLine & "Sentencia SQL:{1}", ex.Message, sqlDatos))
                            Return False
                        End Try

                        ' Verificar si el documento padre es UNA ENTRADA
                        If strNumDoctoAlias.ToUpper = "SP02" Then
                            sqlDatos = String.Format("Select * from " + strBodegaPrincipal + "_lotes where Archivo_Aplicacion='{0}'", strFirmaSql)

                            dtExist = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                            If dtExist IsNot Nothing AndAlso dtExist.Rows.Count > 0 Then
                                rwExist = dtExist.Rows(0)
                                ' The quantity this document already holds for the signature is
                                ' added to the lot value to form the limit. For example, a lot
                                ' value of 8 and 2 already in the document give 10, so a request
                                ' of 12 is written back as 10 and the row is rejected.
                                dblSaldo = CType(rwExist(""), Double) + dblNumDoctoBod
                                If dblCantidadMax > dblSaldo Then
                                    MessageBox.Show(String.Format("", strFirmaArchivo, dblSaldo), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    dgdLista.CurrentRow.Cells("FCH_CA").Value = dblSaldo
                                    ' A zero or negative balance clears the quantity instead of
                                    ' writing a negative value.
                                    If dblSaldo <= 0 Then
                                        dgdLista.CurrentRow.Cells("FCH_CA").Value = 0
                                    End If
                                    Return False
                                End If
                                ' The ratio is rounded to five decimals. When the request equals
                                ' dblSaldo exactly, an unrounded division by the request replaces
                                ' it.
                                dgdLista.CurrentRow.Cells("").Value = Math.Round(CType(rwExist(""), Double) / CType(rwExist(""), Double), 5)
                                If dblSaldo = dblCantidadMax Then
                                    dgdLista.CurrentRow.Cells("").Value = CType(rwExist(""), Double) / dblCantidadMax
                                End If
                                ' ProcessOutputLines runs only after the quantity has passed the
                                ' lot limit.
                                ProcessOutputLines(frm, dgd)
                            Else
                                ' With no lot row for the signature, the entry is rejected.
                                Return False
                            End If

                            ' CInt throws on a non-numeric header value, and CDbl below throws on
                            ' a non-numeric movement. Either error ends in the outer handler.
                            intNumDoctoEnt = CInt(objDoctoExis.dtEnc.Rows(0).Item("").ToString())
                            If CDbl(strTipoMov) = intNumDoctoEnt Then
                                Dim intNumDoctoRef As Integer = CInt(frm.DataContext.GetDataContext("").ToString().Trim)
                                sqlDatos = String.Format("", intNumDoctoRef.ToString(), strFirmaSql, objDoctoExis.dtEnc.Rows(0).Item(""))
                                dtExist = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                                If dtExist IsNot Nothing AndAlso dtExist.Rows.Count > 0 Then
                                    dblCantidadAplicada1 = 0
                                    dblCantidadDocto1 = 0
                                    dblDisponible1 = 0
                                    rwExist = dtExist.Rows(0)
                                    dblCantidadDocto1 = CType(rwExist("FCH_CA"), Double)
                                    sqlDatos = String.Format("", intNumDoctoRef.ToString(), strFirmaSql, intNumDoctoEnt.ToString(), strBodega)
                                    dtAplicado = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                                    ' When no applied row exists, or its value cannot be
                                    ' converted, the applied quantity counts as 0.
                                    If dtAplicado IsNot Nothing AndAlso dtAplicado.Rows.Count > 0 Then
                                        rwAplicado = dtAplicado.Rows(0)
                                        Try
                                            dblCantidadAplicada1 = CType(rwAplicado("FCH_CA"), Double)
                                        Catch
                                            dblCantidadAplicada1 = 0
                                        End Try
                                    End If
                                    ' The available quantity is the referenced line's quantity
                                    ' minus what has already been applied. For example, 10 minus 4
                                    ' applied leaves 6, so a request of 8 is lowered to 6 and
                                    ' checking continues. An available amount of 0 or less rejects
                                    ' the row.
                                    dblDisponible1 = dblCantidadDocto1 - dblCantidadAplicada1
                                    If dblCantidadMax > dblDisponible1 Then
                                        If dblDisponible1 > 0 Then
                                            MsgBox(String.Format("", dblDisponible1.ToString()))
                                            dgdLista.CurrentRow.Cells("FCH_CA").Value = dblDisponible1
                                        Else
                                            MsgBox("")
                                            Return False
                                        End If
                                    End If
                                    dgdLista.CurrentRow.Cells("").Value = Math.Round(rwExist(""), 5)
                                Else
                                    ' A referenced document line that cannot be found rejects the
                                    ' entry.
                                    MsgBox("")
                                    Return False
                                End If
                            End If
                        End If

                        If strNumDoctoAlias.ToUpper = "FV02" Then
                            ' Empty header values become 0 through IIf. IIf evaluates both
                            ' branches, which here are both plain reads, and CInt then converts
                            ' the chosen one.
                            intNumDocto1 = CInt(IIf(objDoctoExis.dtEnc.Rows(0).Item("").ToString().Trim = String.Empty, 0, objDoctoExis.dtEnc.Rows(0).Item("").ToString()))
                            intNumDocto2 = CInt(IIf(objDoctoExis.dtEnc.Rows(0).Item("").ToString().Trim = String.Empty, 0, objDoctoExis.dtEnc.Rows(0).Item("").ToString()))
                            intNumDocto3 = CInt(IIf(objDoctoExis.dtEnc.Rows(0).Item("").ToString().Trim = String.Empty, 0, objDoctoExis.dtEnc.Rows(0).Item("").ToString()))
                            ' The last two movement numbers are fixed rather than read from the
                            ' header.
                            intNumDocto4 = 14
                            intNumDocto5 = 15
                            ' Follows the same availability rule as the SP02 branch. The
                            ' applied-quantity query uses the warehouse from another data-context
                            ' entry, which replaces strBodega for the rest of the method.
                            If CDbl(strTipoMov) = intNumDocto1 Then
                                Dim intNumDoctoRef As Integer = CInt(frm.DataContext.GetDataContext("").ToString().Trim)
                                sqlDatos = String.Format("", intNumDoctoRef.ToString(), strFirmaSql, objDoctoExis.dtEnc.Rows(0).Item(""))
                                dtExist = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                                If dtExist IsNot Nothing AndAlso dtExist.Rows.Count > 0 Then
                                    dblCantidadAplicada2 = 0
                                    dblCantidadDocto2 = 0
                                    dblDisponible2 = 0
                                    rwExist = dtExist.Rows(0)
                                    dblCantidadDocto2 = CType(rwExist("FCH_CA"), Double)
                                    strBodega = frm.DataContext.GetDataContext("").ToString().Trim
                                    sqlDatos = String.Format("", intNumDoctoRef.ToString(), strFirmaSql.ToString(), intNumDocto1.ToString(), strBodega.ToString())
                                    dtAplicado = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                                    If dtAplicado IsNot Nothing AndAlso dtAplicado.Rows.Count > 0 Then
                                        rwAplicado = dtAplicado.Rows(0)
                                        Try
                                            dblCantidadAplicada2 = CType(rwAplicado("FCH_CA"), Double)
                                        Catch
                                            dblCantidadAplicada2 = 0
                                        End Try
                                    End If
                                    dblDisponible2 = dblCantidadDocto2 - dblCantidadAplicada2
                                    If dblCantidadMax > dblDisponible2 Then
                                        If dblDisponible2 > 0 Then
                                            MsgBox(String.Format("", dblDisponible2.ToString()))
                                            dgdLista.CurrentRow.Cells("FCH_CA").Value = dblDisponible2
                                        Else
                                            MsgBox("")
                                            Return False
                                        End If
                                    End If
                                    dgdLista.CurrentRow.Cells("").Value = Math.Round(rwExist(""), 5)
                                Else
                                    MsgBox("")
                                    Return False
                                End If
                            End If

                            ' Or evaluates both sides. The first column of the first row is copied
                            ' only when the target cell is blank, so a value already typed there
                            ' is kept. With no row, the entry is rejected. CType from String to
                            ' Double uses the current culture.
                            If CDbl(strTipoMov) = intNumDocto2 Or CDbl(strTipoMov) = intNumDocto3 Then
                                sqlDatos = String.Format("", strBodegaPrincipal, strFirmaSql)
                                dtExist = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                                dblCosto = 0
                                If dtExist IsNot Nothing AndAlso dtExist.Rows.Count > 0 Then
                                    If dgdLista.CurrentRow.Cells("").Value.ToString().Trim = String.Empty Then
                                        dblCosto = CType(dtExist.Rows(0).Item(0).ToString(), Double)
                                        dgdLista.CurrentRow.Cells("").Value = dblCosto
                                    End If
                                Else
                                    Return False
                                End If
                            End If

                            ' Either fixed number takes this path, and the applied-quantity query
                            ' below is built with intNumDocto4 in both cases.
                            If CDbl(strTipoMov) = intNumDocto4 Or CDbl(strTipoMov) = intNumDocto5 Then
                                Dim intNumDoctoRef As Integer = CInt(frm.DataContext.GetDataContext("").ToString().Trim)
                                sqlDatos = String.Format("", intNumDoctoRef.ToString(), strFirmaSql, "")
                                dtExist = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                                If dtExist IsNot Nothing AndAlso dtExist.Rows.Count > 0 Then
                                    dblCantidadAplicada3 = 0
                                    dblCantidadDocto3 = 0
                                    dblDisponible3 = 0
                                    rwExist = dtExist.Rows(0)
                                    dblCantidadDocto3 = CType(rwExist("FCH_CA"), Double)
                                    strBodega = frm.DataContext.GetDataContext("").ToString().Trim
                                    sqlDatos = String.Format("", intNumDoctoRef.ToString(), strFirmaSql.ToString(), intNumDocto4, strBodega.ToString())
                                    dtAplicado = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlDatos, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                                    If dtAplicado IsNot Nothing AndAlso dtAplicado.Rows.Count > 0 Then
                                        rwAplicado = dtAplicado.Rows(0)
                                        Try
                                            dblCantidadAplicada3 = CType(rwAplicado("FCH_CA"), Double)
                                        Catch
                                            dblCantidadAplicada3 = 0
                                        End Try
                                    End If
                                    ' Same subtraction as before: for example, 5 on the document
                                    ' and 5 applied leave 0, so any positive request rejects the
                                    ' row.
                                    dblDisponible3 = dblCantidadDocto3 - dblCantidadAplicada3
                                    If dblCantidadMax > dblDisponible3 Then
                                        If dblDisponible3 > 0 Then
                                            MsgBox(String.Format("", dblDisponible3.ToString()))
                                            dgdLista.CurrentRow.Cells("FCH_CA").Value = dblDisponible3
                                        Else
                                            MsgBox("")
                                            Return False
                                        End If
                                    End If
                                    dgdLista.CurrentRow.Cells("").Value = Math.Round(rwExist(""), 5)
                                Else
                                    MsgBox("")
                                    Return False
                                End If
                            End If
                        End If

                        ' Reached only when no check rejected the row, including when neither
                        ' alias matched.
                        Return True
                    Else
                        ' Runs when frm.DataContext is Nothing. After the message the function
                        ' ends without an explicit Return, so it yields False.
                        MessageBox.Show(String.Format("El número del documento proveedor no fue proporcionado.{0}Por favor, capture un valor en el campo Doc. Prov..{0}Haga clic en el botón Editar y complete la captura del documento.", vbNewLine))
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(String.Format("Error al calcular el costo unitario" & vbNewLine & _
                   "Mensaje de error: {0}" & vbNewLine & "Consulta SQL: {1}", ex.Message, sqlDatos))
        End Try


    End Function

End Class
