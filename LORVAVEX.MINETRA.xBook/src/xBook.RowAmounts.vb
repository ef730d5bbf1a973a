' Recalculates the money amounts for the grid's current row and the totals over every grid row,
' and checks a document code against a per-user list read from the database. Both functions reach
' a row object through late binding: a property is read with CallByName, and on its result a
' getter is called with a field key to read a value, or a setter method is called with a key and a
' value to write one. CalculateRowAmounts writes each line's amounts into the grid before it sums
' all rows, then stores the totals back into the row object. Both functions show an exception's
' message in a message box, then return the default False.
Imports LORVAVEX.EVRERA.[GLOBAL]

Partial Public Class xBook

#Region "Funciones de Validacion"
    ''' <summary>
    ''' Returns True when there is nothing to compute or the computation finished, and False when
    ''' ValidateRowValues2 rejects the row or an exception is caught.
    ''' </summary>
    Private Shared Function CalculateRowAmounts(ByVal i_Fila As Object, ByVal i_Grid As Object) As Boolean
        Try
            Dim _Grid As System.Windows.Forms.DataGridView
            ' With late binding, assigning the Object to a DataGridView variable can throw an
            ' invalid cast. That case returns True, so a caller without a grid is not blocked.
            Try
                _Grid = i_Grid
            Catch ex As Exception
                Return True
            End Try
            ' The header row loaded here is read later as dtEnc.Rows(0). If the book has no header
            ' row, those reads throw and end in the catch at the bottom.
            Dim _dtEnc As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.a(1443273312)))
            _dtEnc.SetNumDocto(1)

            Dim _UnidadP As String = CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443273334)).ToString.Trim
            Dim _UnidadC As String = CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443273357)).ToString.Trim
            ' Or evaluates both tests. An empty unit, or the one unit value that is matched here,
            ' shows an information message and returns True without computing anything.
            If (_UnidadP = String.Empty Or _UnidadP = ResourceStrings.a(1443273403)) Then
                MessageBox.Show(ResourceStrings.a(1443248690), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return True
            End If
            Dim _VrAnticipo As Double = 0
            Dim _AcumuladoPa As Double = 0
            Dim _AcumuladoAm As Double = 0
            Dim _Vrporcantic As Double = 0
            Dim _Vrporamortant As Double = 0
            Dim _Total As Double = 0
            Dim _VrItemImp As Double = 0
            Dim _Ajuste As Double = 0
            Dim _ValorAjuste As Double = 0
            Dim _TipoAjuste As String = CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249324)).ToString.Trim
            ' The adjustment value is converted only when its text is non-empty. Text that is not
            ' a number makes CDbl throw into the outer catch, so the function returns False.
            If String.IsNullOrEmpty(CStr(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249368)))) = False Then _ValorAjuste = CDbl(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249368)))
            Dim _VrUnitario As Double = 0
            Dim _Cantidad As Double = 0
            Dim _VrLinea As Double = 0

            ' Both the unit-value cell and the quantity cell of the current row must be filled.
            ' Otherwise the function skips every calculation and returns True.
            If Convert.ToString(_Grid.CurrentRow.Cells(ResourceStrings.a(1443273427)).Value).Trim <> String.Empty AndAlso Convert.ToString(_Grid.CurrentRow.Cells(ResourceStrings.a(1443272800)).Value).Trim <> String.Empty AndAlso
            Not IsDBNull(_Grid.CurrentRow.Cells(ResourceStrings.a(1443273427)).Value) AndAlso Not IsDBNull(_Grid.CurrentRow.Cells(ResourceStrings.a(1443272800)).Value) Then ' items validos
                ' The result of ValidateRowValues2 is checked before any cell or field is written.
                If Not ValidateRowValues2(i_Fila, i_Grid) Then
                    Return False
                End If

                ' The unit price depends on which header field matches _UnidadP. A match on any of
                ' the first four fields takes the first value cell, and a match on the fifth takes
                ' the other value cell. With no match the price stays 0, so the line value and its
                ' percentages are 0.
                If _dtEnc.dtEnc.Rows(0).Item(ResourceStrings.a(1443274430)) = _UnidadP OrElse _dtEnc.dtEnc.Rows(0).Item(ResourceStrings.a(1443249352)) = _UnidadP OrElse _dtEnc.dtEnc.Rows(0).Item(ResourceStrings.a(1443249405)) = _UnidadP OrElse _dtEnc.dtEnc.Rows(0).Item(ResourceStrings.a(1443249390)) = _UnidadP Then
                    _VrUnitario = CDbl(_Grid.CurrentRow.Cells(ResourceStrings.a(1443273427)).Value)
                ElseIf _dtEnc.dtEnc.Rows(0).Item(ResourceStrings.a(1443273369)) = _UnidadP Then
                    _VrUnitario = CDbl(_Grid.CurrentRow.Cells(ResourceStrings.a(1443272795)).Value)
                End If
                _Cantidad = CDbl(_Grid.CurrentRow.Cells(ResourceStrings.a(1443272800)).Value)

                Dim _TipoAnticipo As String = CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249427)).ToString.Trim
                Dim _PorcAnticipo As Double
                ' If the advance percentage or advance value cannot be read as a number, it is
                ' treated as 0 and does not abort the calculation.
                Try
                    _PorcAnticipo = CDbl(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249411)).ToString.Trim)
                Catch
                    _PorcAnticipo = 0
                End Try
                Try
                    _VrAnticipo = CDbl(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249470)).ToString.Trim)
                Catch
                    _VrAnticipo = 0
                End Try

                ' Example: a unit price of 12.5 and a quantity of 4 give a line value of 50, which
                ' is stored rounded to 5 decimals.
                _VrLinea = _VrUnitario * _Cantidad
                _Grid.CurrentRow.Cells(ResourceStrings.a(1443274170)).Value = Math.Round(_VrLinea, 5)

                Dim _VrPorcanticipo As Double = 0
                Dim _VrPorAmortizacion As Double = 0
                ' DBNull percentage cells count as 0. The percentages are applied to the unrounded
                ' line value, so 10 percent of 50 gives 5.
                If Not IsDBNull(_Grid.CurrentRow.Cells(ResourceStrings.a(1443273202)).Value) Then
                    _VrPorcanticipo = CDbl(_Grid.CurrentRow.Cells(ResourceStrings.a(1443273202)).Value)
                End If
                If Not IsDBNull(_Grid.CurrentRow.Cells(ResourceStrings.a(1443274263)).Value) Then
                    _VrPorAmortizacion = CDbl(_Grid.CurrentRow.Cells(ResourceStrings.a(1443274263)).Value)
                End If

                _Vrporcantic = Math.Round(_VrPorcanticipo / 100 * (_VrUnitario * _Cantidad), 5)
                _Vrporamortant = Math.Round(_VrPorAmortizacion / 100 * (_VrUnitario * _Cantidad), 5)
                ' These cells are written before the loop below so that the current row's new
                ' values are part of the sums.
                _Grid.CurrentRow.Cells(ResourceStrings.a(1443274088)).Value = _Vrporcantic
                _Grid.CurrentRow.Cells(ResourceStrings.a(1443274139)).Value = _Vrporamortant

                Dim _PaAct As Double = 0
                Dim _AmAct As Double = 0
                ' Sums the line value, the advance amount and the amortization amount over every
                ' row in the grid. A cell that CDbl cannot convert, including DBNull, counts as 0
                ' for that row.
                For Each _Row As DataGridViewRow In _Grid.Rows
                    Dim _VrFila As Double
                    Try
                        _VrFila = CDbl(_Row.Cells(ResourceStrings.a(1443274170)).Value)
                    Catch
                        _VrFila = 0
                    End Try
                    Try
                        _PaAct = CDbl(_Row.Cells(ResourceStrings.a(1443274088)).Value)
                    Catch
                        _PaAct = 0
                    End Try
                    Try
                        _AmAct = CDbl(_Row.Cells(ResourceStrings.a(1443274139)).Value)
                    Catch
                        _AmAct = 0
                    End Try

                    _Total += _VrFila
                    _AcumuladoPa += _PaAct
                    _AcumuladoAm += _AmAct
                Next

                ' The adjustment is either 0, a percentage of the total or a fixed amount. Any
                ' other type leaves it at 0. Example: a total of 1000 with a value of 5 gives an
                ' adjustment of 50 for the percentage type and 5 for the fixed type.
                Select Case _TipoAjuste
                    Case ResourceStrings.a(1443273403)
                        _Ajuste = 0
                    Case ResourceStrings.a(1443247725)
                        _Ajuste = _Total * (_ValorAjuste / 100)
                    Case ResourceStrings.a(1443247765)
                        _Ajuste = _ValorAjuste
                End Select

                ' For the percentage type the advance is taken from the total after the
                ' adjustment: (1000 - 50) * 10 / 100 = 95. For the second type it is the sum of
                ' the rows' advance cells. For any other type it keeps the value read from the row
                ' object earlier. Each branch calls the same method on the advance field, with
                ' True for the first two types and False for the third.
                If _TipoAnticipo = ResourceStrings.a(1443247725) Then
                    _VrAnticipo = (_Total - _Ajuste) * (_PorcAnticipo / 100)
                    CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443249470), True)
                End If
                If _TipoAnticipo = ResourceStrings.a(1443247765) Then
                    _VrAnticipo = _AcumuladoPa
                    CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443249470), True)
                End If
                If _TipoAnticipo = ResourceStrings.a(1443247773) Then
                    CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443249470), False)
                End If

                ' Example: 1000 + 95 - 50 + 0 = 1045.
                _VrItemImp = _Total + _VrAnticipo - _Ajuste + _AcumuladoAm

                ' Total, adjustment, advance, item total and amortization sum are written as text,
                ' each rounded to 5 decimals.
                CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249441), Math.Round(_Total, 5).ToString)
                CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249501), Math.Round(_Ajuste, 5).ToString)
                CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249470), Math.Round(_VrAnticipo, 5).ToString)
                CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249527), Math.Round(_VrItemImp, 5).ToString)
                CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443274246), Math.Round(_AcumuladoAm, 5).ToString)

                ' Reads back the item total that was just written, so the net below is based on
                ' the value rounded to 5 decimals.
                Dim _VrItemTot As Double = CDbl(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249527)))
                ' IIf evaluates both branches, so each withholding getter runs even when the value
                ' is empty. An empty value counts as 0, and any other text must convert with CDbl.
                Dim _Retefuente As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249506)))), 0, CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249506))))
                Dim _ReteIca As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249559)))), 0, CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249559))))
                Dim _ReteIva As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249560)))), 0, CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249560))))
                Dim _ReteCree As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249547)))), 0, CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249547))))
                Dim _rET_VE As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249574)))), 0, CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249574))))

                ' Example: an item total of 1045 minus withholdings of 25 and 10 gives a net of
                ' 1010.
                Dim _Neto As Double = _VrItemTot - _Retefuente - _ReteIca - _ReteIva - _ReteCree - _rET_VE

                ' Unlike the amounts written above, the net is written without rounding.
                CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249621), _Neto.ToString)
            End If

            Return True
        Catch ex As Exception
            ' After this message the function ends without a Return, so it returns False.
            MsgBox(String.Format(ResourceStrings.a(1443249605), ex.Message), MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the code field is empty, when no header table name is found, or when the
    ''' first query returns no rows. When that query does return rows, the code must appear in the
    ''' list read for the current login, or an error is shown and False is returned.
    ''' </summary>
    Private Shared Function ValidateDocumentCode(ByVal i_Fila As Object, ByVal i_Grid As Object) As Boolean
        Try
            If String.IsNullOrEmpty(CStr(CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249641)))) Then
                Return True
            End If

            Dim _Codigo As String = CallByName(CallByName(i_Fila, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249641)).ToString.Trim
            Dim _Usuario As String = gUsuario.Login
            Dim _Tabla As String = (New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = CONFIG.CONN_STRING_BOOK}).GetHeaderTableName(ResourceStrings.a(1443242502))

            If String.IsNullOrEmpty(_Tabla) Then
                Return True
            End If

            Dim _Sql As String = String.Format(ResourceStrings.a(1443242559), _Tabla)
            Dim _dt As DataTable = New DataTable()
            _dt = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(_Sql, CONFIG.CONN_STRING_BOOK)
            If _dt IsNot Nothing AndAlso _dt.Rows.Count > 0 Then
                ' Single quotes in the login are doubled before it is placed into the SQL text, so
                ' a quote in the login does not break the string literal.
                _dt = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(ResourceStrings.a(1443242564), _Tabla, _Usuario.Replace("'", "''")), CONFIG.CONN_STRING_BOOK)
                Dim _Existe As Boolean = False
                ' The code from the row object is trimmed but the database value is not. The
                ' comparison is exact and case-sensitive.
                For Each _Row As DataRow In _dt.Rows
                    If _Row(ResourceStrings.a(1443242627)).ToString = _Codigo Then
                        _Existe = True
                    End If
                Next
                If _Existe Then
                    Return True
                End If
                MessageBox.Show(ResourceStrings.a(1443242674) & _Usuario & ResourceStrings.a(1443242671), ResourceStrings.a(1443242740), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Return False
            End If

            Return True
        Catch ex As Exception
            ' An exception shows its message and the function returns the default False.
            MsgBox(String.Format(ResourceStrings.a(1443242725), ex.Message), MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Function
#End Region

End Class
