' Recalculates a purchase or sales document's totals after the current grid row changes, and
' reports through its Boolean result whether the edit may stand. It takes the form as a late-bound
' object and the listing as a DataGridView. It first runs Inventarios_ValidaUnidadSalida and
' ValidatePriceDeviation. It then writes the row's amounts back into the grid and sums every row.
' It computes discount, freight and grand total and pushes them to the form's header fields
' through CallByName. Finally it reads the stored total back and subtracts five deductions to get
' the balance.
Partial Public Class xBook

    Private Shared Function ProcessOutputLines(ByVal objeto As Object, ByVal grilla As Object) As Boolean

        Try

            Dim gridListado As DataGridView

            ' A grilla that cannot be cast to DataGridView ends the method with True, so nothing
            ' is recalculated and the caller is not blocked.
            Try
                gridListado = CType(grilla, DataGridView)
            Catch ex As Exception
                Return True
            End Try

            ' Only recalculates when the cells read later as rCantidad and as the row's second key
            ' cell both hold something other than DBNull; otherwise the method falls through to
            ' Return True.
            If gridListado.CurrentRow.Cells(ResourceStrings.a(1443273427)).ToString.Trim <> String.Empty AndAlso Not IsDBNull(gridListado.CurrentRow.Cells(ResourceStrings.a(1443273427)).Value) AndAlso gridListado.CurrentRow.Cells(ResourceStrings.a(1443273450)).ToString.Trim <> String.Empty AndAlso Not IsDBNull(gridListado.CurrentRow.Cells(ResourceStrings.a(1443273450)).Value) Then

                ' A False from the unit check is passed straight back to the caller before any
                ' cell or header field is changed.
                If Not Inventarios_ValidaUnidadSalida(objeto, grilla) Then Return False

                ' Every header value is read the same way: a property of objeto is fetched, then
                ' its indexed getter is called with a key. rTipoValidacion picks whether totals
                ' are computed at all.
                Dim rTipoValidacion As String = CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443273334)).ToString.Trim

                ' An empty validation type or the matching key value shows a message and returns
                ' True, so the edit is accepted but no totals are written.
                If rTipoValidacion = String.Empty Or rTipoValidacion = ResourceStrings.a(1443273403) Then
                    MessageBox.Show(ResourceStrings.a(1443248690), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return True
                End If

                Dim rTotalTransporte As Double = 0
                Dim rTotalMonetario As Double = 0
                Dim AumentoImporte As Double = 0
                Dim AumentoTransporte As Double = 0
                Dim rTotalCosto As Double = 0
                Dim rTotalFlete As Double = 0
                Dim rTotalGeneral As Double = 0
                Dim rDescuentoMonet As Double = 0
                Dim rTipoDescuento As String = CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249324)).ToString.Trim
                Dim rPorcentajeDescuento As Double = 0

                ' The discount percentage stays 0 when the header field is empty; a non-numeric
                ' value throws and reaches the outer Catch.
                If Not String.IsNullOrEmpty(CStr(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249368)))) Then rPorcentajeDescuento = CDbl(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249368)))

                Dim rCantidad As Double = 0
                Dim rUnitario As Double = 0
                Dim rTotalParcial As Double = 0
                Dim rPorcentajeFlete As Double = 0

                ' Repeats the first check and adds the unit-price cell, so a row with quantity but
                ' no price leaves all totals untouched.
                If gridListado.CurrentRow.Cells(ResourceStrings.a(1443273427)).ToString.Trim <> String.Empty AndAlso gridListado.CurrentRow.Cells(ResourceStrings.a(1443272800)).ToString.Trim <> String.Empty AndAlso Not IsDBNull(gridListado.CurrentRow.Cells(ResourceStrings.a(1443273427)).Value) AndAlso Not IsDBNull(gridListado.CurrentRow.Cells(ResourceStrings.a(1443272800)).Value) AndAlso gridListado.CurrentRow.Cells(ResourceStrings.a(1443273450)).ToString.Trim <> String.Empty AndAlso Not IsDBNull(gridListado.CurrentRow.Cells(ResourceStrings.a(1443273450)).Value) Then

                    If Not ValidatePriceDeviation(objeto, grilla) Then Return False

                    rCantidad = CDbl(gridListado.CurrentRow.Cells(ResourceStrings.a(1443273427)).Value)
                    rUnitario = CDbl(gridListado.CurrentRow.Cells(ResourceStrings.a(1443272800)).Value)

                    Dim rTipoAumento As String = CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249427)).ToString.Trim

                    ' Freight percentage and header freight default to 0 when missing or
                    ' unparseable; rTotalFlete keeps this header value unless rTipoAumento selects
                    ' one of the two cases below.
                    Try : rPorcentajeFlete = CDbl(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443243444)).ToString.Trim) : Catch : rPorcentajeFlete = 0 : End Try
                    Try : rTotalFlete = CDbl(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443243419)).ToString.Trim) : Catch : rTotalFlete = 0 : End Try

                    ' The line amount is quantity times unit price, for example 4 × 2.5 = 10, and
                    ' is stored rounded to 5 decimals.
                    rTotalParcial = rCantidad * rUnitario

                    gridListado.CurrentRow.Cells(ResourceStrings.a(1443274170)).Value = Math.Round(rTotalParcial, 5)

                    Dim rPorcentualAumento As Double = 0
                    Dim rMontoFijoAumento As Double = 0

                    ' Either surcharge cell may be DBNull, in which case it counts as 0.
                    If Not IsDBNull(gridListado.CurrentRow.Cells(ResourceStrings.a(1443273202)).Value) Then rPorcentualAumento = CDbl(gridListado.CurrentRow.Cells(ResourceStrings.a(1443273202)).Value)
                    If Not IsDBNull(gridListado.CurrentRow.Cells(ResourceStrings.a(1443274263)).Value) Then rMontoFijoAumento = CDbl(gridListado.CurrentRow.Cells(ResourceStrings.a(1443274263)).Value)

                    ' Both surcharges are computed as percentages of the line amount; with a line
                    ' of 10, a value of 20 in either cell gives 2.
                    AumentoImporte = Math.Round(rPorcentualAumento / 100 * (rCantidad * rUnitario), 5)
                    AumentoTransporte = Math.Round(rMontoFijoAumento / 100 * (rCantidad * rUnitario), 5)

                    gridListado.CurrentRow.Cells(ResourceStrings.a(1443274088)).Value = AumentoImporte
                    gridListado.CurrentRow.Cells(ResourceStrings.a(1443274139)).Value = AumentoTransporte

                    Dim rTotalFleteItem As Double = 0
                    Dim rTotalValorMonetario As Double = 0
                    Dim rCostoParcialItem As Double

                    ' Totals are rebuilt from all rows, including the current row just written, so
                    ' edits to other rows are picked up too. A cell that cannot be converted, such
                    ' as on an empty new row, counts as 0.
                    For Each rFila As DataGridViewRow In gridListado.Rows

                        Try : rCostoParcialItem = CDbl(rFila.Cells(ResourceStrings.a(1443274170)).Value) : Catch : rCostoParcialItem = 0 : End Try
                        Try : rTotalFleteItem = CDbl(rFila.Cells(ResourceStrings.a(1443274088)).Value) : Catch : rTotalFleteItem = 0 : End Try
                        Try : rTotalValorMonetario = CDbl(rFila.Cells(ResourceStrings.a(1443274139)).Value) : Catch : rTotalValorMonetario = 0 : End Try

                        rTotalCosto += rCostoParcialItem
                        ' The column holding AumentoImporte accumulates into rTotalTransporte, and
                        ' the column holding AumentoTransporte accumulates into rTotalMonetario.
                        rTotalTransporte += rTotalFleteItem
                        rTotalMonetario += rTotalValorMonetario

                    Next

                    ' The discount is 0 for one type, a percentage of total cost for another (200
                    ' at 10% gives 20), and a fixed amount for the third. Any other type value
                    ' leaves it at 0.
                    Select Case rTipoDescuento
                        Case ResourceStrings.a(1443273403)
                            rDescuentoMonet = 0
                        Case ResourceStrings.a(1443247725)
                            rDescuentoMonet = rTotalCosto * (rPorcentajeDescuento / 100)
                        Case ResourceStrings.a(1443247765)
                            rDescuentoMonet = rPorcentajeDescuento
                    End Select

                    ' For the percentage freight type, freight is charged on cost after discount:
                    ' (200 − 20) × 5 / 100 = 9. The form is also called with the freight key and
                    ' True.
                    If rTipoAumento = ResourceStrings.a(1443247725) Then
                        rTotalFlete = (rTotalCosto - rDescuentoMonet) * (rPorcentajeFlete / 100)
                        CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443243419), True)
                    End If

                    ' For the other freight type, freight is the summed per-row surcharge instead
                    ' of the header value.
                    If rTipoAumento = ResourceStrings.a(1443247765) Then rTotalFlete = rTotalTransporte

                    ' Continuing the example: 200 + 9 − 20 + 0 = 189.
                    rTotalGeneral = rTotalCosto + rTotalFlete - rDescuentoMonet + rTotalMonetario

                    ' Each result is sent to the form as a string rounded to 5 decimals through
                    ' the same method, keyed by field.
                    CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249441), Math.Round(rTotalCosto, 5).ToString)
                    CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249501), Math.Round(rDescuentoMonet, 5).ToString)
                    CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443243419), Math.Round(rTotalFlete, 5).ToString)
                    CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249527), Math.Round(rTotalGeneral, 5).ToString)
                    CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443274246), Math.Round(rTotalMonetario, 5).ToString)

                    Dim rTotal As Double = CDbl(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249527)))
                    ' Each deduction field counts as 0 when empty. IIf evaluates both branches, so
                    ' the getter runs twice per field.
                    Dim rDeduccion1 As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249506)))), 0, CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249506))))
                    Dim rDeduccion2 As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249559)))), 0, CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249559))))
                    Dim rDeduccion3 As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249560)))), 0, CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249560))))
                    Dim rDeduccion4 As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249547)))), 0, CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249547))))
                    Dim rDeduccion5 As Double = CDbl(IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249574)))), 0, CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249574))))

                    ' With a total of 189 and deductions of 50 and four zeros, the balance is 139.
                    Dim rSaldo As Double = rTotal - rDeduccion1 - rDeduccion2 - rDeduccion3 - rDeduccion4 - rDeduccion5

                    ' The balance is written without the 5-decimal rounding applied to the other
                    ' fields.
                    CallByName(CallByName(objeto, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249621), rSaldo.ToString)

                End If

            End If

            Return True
        Catch ex As Exception
            ' Any exception is shown to the user; execution then leaves the function without a
            ' Return, so the Boolean result is False.
            MsgBox(String.Format(ResourceStrings.a(1443251058), ex.Message))
        End Try

    End Function

End Class
