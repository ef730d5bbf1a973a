Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Datasets

Partial Public Class xBook

    ''' <summary>
    ''' Checks the quantity in the grid's current row against the stock available for its unit. It
    ''' returns False only when a lookup fails or the quantity is too high, and in that second case
    ''' it first lowers the cell to the available amount. Every other path returns True, including a
    ''' control that is not a grid, blank cells, an unmatched unit type and a warehouse key that
    ''' differs from the header's conversion factor.
    ''' </summary>
    Public Shared Function Inventarios_ValidaUnidadSalida(ByVal ClientForm As Object, ByVal ClaveControl As Object) As Boolean
        'Valida la unidad de salida
        Dim dtgLista As DataGridView
        Dim ClaveAlmacen As String = Nothing
        Dim miClaveDeUnidad As String = Nothing
        Dim dtValidaPresentacion As DataTable
        Dim CantidadDisponibleConversion As Double
        Dim miClavePeru As String = String.Empty

        Try
            ' A value of another type makes the cast throw, and the method then accepts the edit
            ' without validating anything.
            dtgLista = CType(ClaveControl, DataGridView)
        Catch ex As Exception
            Return True
        End Try

        ' The grid must have a current row, and both the quantity cell and the unit cell must hold
        ' non-blank text. Otherwise nothing else runs and the final Return True accepts the edit.
        If Not String.IsNullOrEmpty(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value) AndAlso dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value.ToString().Trim() <> String.Empty AndAlso
        Not String.IsNullOrEmpty(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273450)).Value) AndAlso dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273450)).Value.ToString().Trim() <> String.Empty Then
            Dim miClaveDeControl As String
            ' SetNumDocto(1) runs before dtEnc is read for the conversion factor further down, so
            ' dtEnc holds that document's header row when it is used.
            Dim objBook As New CLS_Book_Document(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.GetString(1443274588)))
            objBook.SetNumDocto(1)

            ' A blank key, or one equal to the resource value tested here, shows an information
            ' message and returns True, so the row is accepted without a stock check.
            miClaveDeControl = CallByName(CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443273334)).ToString().Trim()
            If miClaveDeControl = String.Empty Or miClaveDeControl = ResourceStrings.GetString(1443273403) Then
                MessageBox.Show(ResourceStrings.GetString(1443248690), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return True
            End If
            Try
                ' ClaveAlmacen is read from the same header field as miClaveDeControl. It is later
                ' compared numerically with the conversion factor and passed into the first
                ' availability query.
                ClaveAlmacen = CallByName(CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443273334)).ToString().Trim()
                Dim miClaveDeControlUnidadDeMedidaDeSalido As String = CallByName(CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443248708)).ToString().Trim()
                ' An empty output unit is replaced by the same resource value that the control-key
                ' check compares against, so the availability query always receives a non-empty
                ' unit.
                If miClaveDeControlUnidadDeMedidaDeSalido = String.Empty Then
                    miClaveDeControlUnidadDeMedidaDeSalido = ResourceStrings.GetString(1443273403)
                End If
                Dim pXML As New StringBuilder
                pXML.AppendFormat(ResourceStrings.GetString(1443248756), ResourceStrings.GetString(1443273334), ClaveAlmacen)

                'Se extrae el factor de convesión en la unidad de salida

                Dim CantidadDisponibleConversion1 As Double
                Dim miUnidadMedidaDeEntalle As String

                Try
                    ' HeaderTable.Rows(0) needs at least one returned row. A failed load or an
                    ' empty result shows the message with the parameter text and returns False.
                    Dim objDatasetforConversion As New CLS_BookDataset(ResourceStrings.GetString(1443255074), pXML.ToString())
                    miUnidadMedidaDeEntalle = CStr(objDatasetforConversion.HeaderTable.Rows(0)(ResourceStrings.GetString(1443255130)))
                Catch ex As Exception
                    MsgBox(String.Format(ResourceStrings.GetString(1443257550), ex.Message(), pXML.ToString()))
                    Return False
                End Try
                ' The stock check runs only when the upper-cased unit value equals this resource
                ' value. Any other value falls through to the Return True below.
                If miUnidadMedidaDeEntalle.ToUpper() = ResourceStrings.GetString(1443267263) Then

                    Dim miFactorDeconversion As Integer

                    ' CDbl throws for a non-numeric warehouse key, which ends in the outer handler
                    ' with False. For example, key "3" and factor 3 go on to the check, while key
                    ' "4" returns True unchecked.
                    miFactorDeconversion = CInt(objBook.dtEnc.Rows(0)(ResourceStrings.GetString(1443255793)))
                    If CDbl(ClaveAlmacen) = miFactorDeconversion Then

                        If Not String.IsNullOrEmpty(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value) AndAlso dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value.ToString().Trim() <> String.Empty Then

                            miClaveDeUnidad = CStr(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273450)).Value)

                            ' The first configuration row supplies a text fragment that is spliced
                            ' into the second availability query. If there are no rows or the
                            ' value is blank, miClavePeru stays an empty string.
                            dtValidaPresentacion = New DataTable : dtValidaPresentacion = SqlHelper.ExecuteDatatable(ResourceStrings.GetString(1443272946), [GLOBAL].CONFIG.SystemConnectionString)

                            If dtValidaPresentacion IsNot Nothing AndAlso dtValidaPresentacion.Rows.Count > 0 Then

                                If dtValidaPresentacion.Rows(0)(ResourceStrings.GetString(1443273148)).ToString().Trim() <> String.Empty Then

                                    miClavePeru = dtValidaPresentacion.Rows(0)(ResourceStrings.GetString(1443273148)).ToString().Trim()

                                End If

                            End If

                            ' Single quotes in the unit key are doubled so it stays inside its SQL
                            ' literal. A scalar result that CDbl cannot convert throws to the
                            ' outer handler, which returns False.
                            CantidadDisponibleConversion1 = CDbl(SqlHelper.ExecuteScalar(String.Format(ResourceStrings.GetString(1443255202), miClaveDeControlUnidadDeMedidaDeSalido, Replace(miClaveDeUnidad, "'", "''"), ClaveAlmacen), [GLOBAL].CONFIG.SystemConnectionString))
                            CantidadDisponibleConversion = CDbl(SqlHelper.ExecuteScalar(String.Format(ResourceStrings.GetString(1443254452) & miClavePeru & ResourceStrings.GetString(1443273134), Replace(miClaveDeUnidad, "'", "''")), [GLOBAL].CONFIG.SystemConnectionString))

                            ' Both sides are rounded to 4 decimals before comparing. For example,
                            ' a quantity of 12.5 against availabilities of 8 and 3.25 (11.25 in
                            ' total) fails, while a quantity of exactly 11.25 passes.
                            If Math.Round(CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value), 4) > Math.Round(CantidadDisponibleConversion + CantidadDisponibleConversion1, 4) Then
                                MsgBox(String.Format(ResourceStrings.GetString(1443257637), Math.Round(CantidadDisponibleConversion + CantidadDisponibleConversion1, 4)))

                                ' The cell is capped at the rounded available total, so the row
                                ' holds an allowed quantity after the rejection.
                                dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value = Math.Round(CantidadDisponibleConversion + CantidadDisponibleConversion1, 4)
                                Return False
                            End If

                        End If
                        Return True
                    End If

                    'SI EL FACTOR DE CONVERSION ES DISTINTO AL QUE SE DIGITO
                    Return True
                End If
                ' Reached when the unit value does not match, so no stock check applies.
                Return True 'Si no existe conversion
            Catch exThumb As Exception
                ' Any exception from the lookups, conversions or queries above is reported here,
                ' and the edit is rejected.
                MsgBox(String.Format(ResourceStrings.GetString(1443257673), exThumb.Message))
                Return False

            End Try
        End If

        Return True

    End Function
    ''' <summary>
    ''' Rejects the current row when the first quantity cell, rounded to 4 decimals, exceeds the
    ''' limit cell rounded the same way. For example, 10.00004 against 10 passes because both round
    ''' to 10. A blank first cell is accepted, and a conversion error shows a message and returns
    ''' False.
    ''' </summary>
    Private Shared Function ValidateRowQuantity(ByVal ClientForm As Object, ByVal ClaveControl As Object) As Boolean
        Dim dtgLista As DataGridView
        Try
            ' A control that is not a grid skips validation and returns True.
            dtgLista = CType(ClaveControl, DataGridView)
        Catch exconv As Exception
            Return True
        End Try

        Try
            If (Not String.IsNullOrEmpty(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443266744)).Value) AndAlso dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443266744)).Value.ToString().Trim() <> String.Empty) Then

                If Math.Round(CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443266744)).Value), 4) > Math.Round(CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443274309)).Value), 4) Then
                    MsgBox(String.Format(ResourceStrings.GetString(1443257735), Math.Round(CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443274309)).Value), 4)))
                    Return False
                End If

            End If
            Return True

        Catch exthumb As Exception
            MsgBox(String.Format(ResourceStrings.GetString(1443258259), exthumb.Message))
        End Try
        ' Reached only after the handler has shown the error message.
        Return False
    End Function
    ''' <summary>
    ''' Range-checks the current row's value against the minimum and maximum of the unit's range
    ''' row. miResultado starts as False, so a missing form property, an unmatched conversion type,
    ''' no range row or a conversion error all return False. A value inside the range returns True.
    ''' </summary>
    Private Shared Function ValidateQuantityRange(ByVal ClientForm As Object, ByVal ClaveControl As Object) As Boolean

        Dim miResultado As Boolean
        Dim dtgLista As DataGridView
        Dim miClaveDeUnidad As String

        Try

            dtgLista = CType(ClaveControl, DataGridView)

        Catch ex As Exception
            ' A control that is not a grid, or an unreadable unit cell, accepts the edit without
            ' checking.
            Return True
        End Try

        Try
            miClaveDeUnidad = CStr(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273450)).Value)
        Catch ex As Exception
            Return True
        End Try

        If CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get) IsNot Nothing Then
            Dim miQuery As String = String.Empty
            Dim miValor As Double
            Dim dtRango As DataTable
            Dim miMinimo As Double
            ' The control key read here becomes the parameter of the conversion-type lookup below.
            Dim miClaveDeControl As String = CallByName(CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443273334)).ToString().Trim()
            Dim miMaximo As Double
            Dim miTipoDeConversion As String
            Dim dtConfiguracion As DataTable
            Try

                Dim pXML As String = String.Format(ResourceStrings.GetString(1443248756), ResourceStrings.GetString(1443273334), miClaveDeControl)

                Dim objDatasetforConversion As New CLS_BookDataset(ResourceStrings.GetString(1443255074), pXML)

                ' Rows(0) needs a returned row, and CStr of a null column throws. Both cases show
                ' a message and return False.
                miTipoDeConversion = CStr(objDatasetforConversion.HeaderTable.Rows(0)(ResourceStrings.GetString(1443255130)))
            Catch ex As Exception
                MsgBox(String.Format(ResourceStrings.GetString(1443257772), ex.Message, miQuery))
                Return False
            End Try

            If miTipoDeConversion.ToUpper().Trim() = ResourceStrings.GetString(1443268942) Then
                miQuery = ResourceStrings.GetString(1443272946)
                ' Rows(0) needs at least one configuration row. No handler in this method
                ' surrounds this read or the range query that follows.
                dtConfiguracion = SqlHelper.ExecuteDatatable(miQuery, [GLOBAL].CONFIG.SystemConnectionString)
                miQuery = String.Format(ResourceStrings.GetString(1443273091) & dtConfiguracion.Rows(0)(ResourceStrings.GetString(1443273148)).ToString().Trim() & ResourceStrings.GetString(1443273134), Replace(miClaveDeUnidad, "'", "''"))
                dtRango = SqlHelper.ExecuteDatatable(miQuery, [GLOBAL].CONFIG.SystemConnectionString)
                If dtRango IsNot Nothing AndAlso dtRango.Rows.Count > 0 Then
                    Try
                        Dim miFila As DataRow = dtRango.Rows(0)
                        miValor = CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443272800)).Value)
                        miMinimo = CDbl(miFila(ResourceStrings.GetString(1443242162)).ToString())
                        miMaximo = CDbl(miFila(ResourceStrings.GetString(1443242145)).ToString())
                        ' miResultado is set only after all three conversions succeed, so a failed
                        ' conversion leaves it False.
                        miResultado = True
                        ' Example with a minimum of 5 and a maximum of 20: 3 asks the minimum
                        ' question and returns the answer, 25 asks the maximum question and keeps
                        ' the answer, and 20 keeps True.
                        If miValor < miMinimo Or miValor > miMaximo Then
                            If miValor < miMinimo Then
                                Return MsgBox(String.Format(ResourceStrings.GetString(1443242204), miMinimo.ToString()), MsgBoxStyle.YesNo) = MsgBoxResult.Yes
                            End If
                            miResultado = MsgBox(String.Format(ResourceStrings.GetString(1443242271), miMaximo.ToString()), MsgBoxStyle.YesNo) = MsgBoxResult.Yes
                        End If
                    Catch ex As Exception
                        MsgBox(ResourceStrings.GetString(1443242334) & ex.Message)
                    End Try
                End If
            End If
        End If

        Return miResultado
    End Function

#Region "04.03"
    ''' <summary>
    ''' Always returns False, so each caller that goes through it rejects the edit.
    ''' </summary>
    Private Shared Function CanOverrideLimit(ByVal ClientForm As Object) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Validates the current row's price in two stages. First, for a matching conversion type and
    ''' header flag, it checks the price against the unit's range. Then it compares the price with
    ''' the purchase price and asks before accepting a deviation above the header's allowed
    ''' percentage. A blank unit cell shows a message and returns False, and a missing form property
    ''' returns True.
    ''' </summary>
    Private Shared Function ValidatePriceDeviation(ByVal ClientForm As Object, ByVal ClaveControl As Object) As Boolean

        Dim dtgLista As DataGridView
        Dim miClaveDeUnidad As String

        Try
            dtgLista = CType(ClaveControl, DataGridView)

        Catch ex As Exception
            ' A control that is not a grid, or an unreadable unit cell, accepts the edit without
            ' checking.
            Return True
        End Try

        Try
            miClaveDeUnidad = CStr(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273450)).Value)
        Catch ex As Exception
            Return True
        End Try

        Dim miQuery As String
        Dim miFila As DataRow
        Dim dtRango As DataTable
        Dim miPrecio, miPrecioCompra, miVariacion As Double
        Dim miTipoDeConversion As String
        Dim miMinimo As Double
        Dim dtConfiguracion As DataTable
        Dim miMaximo As Double
        Dim miClaveDeControl As String
        Dim miVariacionPermitida As Double
        Dim pXML As String

        Try
            'Valida el precio de salida en base al precio de entrada a la unidad
            If Not String.IsNullOrEmpty(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273450)).Value) AndAlso dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273450)).Value.ToString().Trim() <> String.Empty Then
                Try
                    Dim miCantidad As Double = CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value)
                Catch
                End Try

                If CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get) IsNot Nothing Then
                    miQuery = String.Empty
                    miClaveDeControl = CallByName(CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443273334)).ToString().Trim()
                    Try
                        pXML = String.Format(ResourceStrings.GetString(1443248756), ResourceStrings.GetString(1443273334), miClaveDeControl)
                        Dim objDatasetforConversion As New CLS_BookDataset(ResourceStrings.GetString(1443255074), pXML)
                        ' CStr of a null column or a missing row throws, which shows a message and
                        ' returns False.
                        miTipoDeConversion = CStr(objDatasetforConversion.HeaderTable.Rows(0)(ResourceStrings.GetString(1443255130)))
                    Catch ex As Exception
                        MsgBox(String.Format(ResourceStrings.GetString(1443257772), ex.Message, miQuery))
                        Return False
                    End Try

                    If miTipoDeConversion IsNot Nothing AndAlso miTipoDeConversion.ToUpper().Trim() = ResourceStrings.GetString(1443268942) Then
                        Dim objBook As New CLS_Book_Document(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.GetString(1443274588)))
                        ' SetNumDocto(1) runs before dtEnc is read, the same order the other
                        ' validations use.
                        objBook.SetNumDocto(1)
                        If objBook.dtEnc.Rows(0)(ResourceStrings.GetString(1443242118)) = ResourceStrings.GetString(1443267263) Then
                            miQuery = ResourceStrings.GetString(1443272946)
                            dtConfiguracion = SqlHelper.ExecuteDatatable(miQuery, [GLOBAL].CONFIG.SystemConnectionString)
                            miQuery = String.Format(ResourceStrings.GetString(1443273091) & dtConfiguracion.Rows(0)(ResourceStrings.GetString(1443273148)).ToString().Trim() & ResourceStrings.GetString(1443273134), Replace(miClaveDeUnidad, "'", "''"))
                            dtRango = SqlHelper.ExecuteDatatable(miQuery, [GLOBAL].CONFIG.SystemConnectionString)
                            If dtRango IsNot Nothing AndAlso dtRango.Rows.Count > 0 Then
                                Try
                                    ' Both bounds reset to 0, so a null minimum or maximum in the
                                    ' range row leaves that bound at 0. For example, a null
                                    ' maximum with a price of 50 triggers the maximum prompt.
                                    miMinimo = 0
                                    miMaximo = 0
                                    miFila = dtRango.Rows(0)
                                    miPrecio = CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443272800)).Value)
                                    If Not IsDBNull(miFila(ResourceStrings.GetString(1443242162))) Then
                                        miMinimo = CDbl(miFila(ResourceStrings.GetString(1443242162)).ToString())
                                    End If
                                    If Not IsDBNull(miFila(ResourceStrings.GetString(1443242145))) Then
                                        miMaximo = CDbl(miFila(ResourceStrings.GetString(1443242145)).ToString())
                                    End If
                                    If miPrecio < miMinimo Or miPrecio > miMaximo Then
                                        If miPrecio < miMinimo Then
                                            If MsgBox(String.Format(ResourceStrings.GetString(1443242204), miMinimo.ToString()), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                                ' Users at level 1 accept on Yes directly. Any other
                                                ' level goes through CanOverrideLimit, which returns
                                                ' False.
                                                If CType([GLOBAL].gUsuario, CLS_ELEMENTO).Nivel <> 1 Then
                                                    Return CanOverrideLimit(ClientForm)
                                                End If
                                                Return True
                                            End If
                                            Return False
                                        End If
                                        If MsgBox(String.Format(ResourceStrings.GetString(1443242271), miMaximo.ToString()), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                            If CType([GLOBAL].gUsuario, CLS_ELEMENTO).Nivel <> 1 Then
                                                Return CanOverrideLimit(ClientForm)
                                            End If
                                            Return True
                                        End If
                                        Return False
                                    End If
                                Catch ex As Exception
                                    ' A conversion error in the range check shows a message and
                                    ' execution continues to the purchase-price check.
                                    MsgBox(ResourceStrings.GetString(1443242334) & ex.Message)
                                End Try
                            End If
                        End If
                    End If

                    Try
                        ' The configuration and range queries run again here whether or not the
                        ' range check above ran, and the purchase price comes from this second
                        ' result.
                        miQuery = ResourceStrings.GetString(1443272946)
                        dtConfiguracion = SqlHelper.ExecuteDatatable(miQuery, [GLOBAL].CONFIG.SystemConnectionString)
                        miQuery = String.Format(ResourceStrings.GetString(1443273091) & dtConfiguracion.Rows(0)(ResourceStrings.GetString(1443273148)).ToString().Trim() & ResourceStrings.GetString(1443273134), Replace(miClaveDeUnidad, "'", "''"))
                        dtRango = SqlHelper.ExecuteDatatable(miQuery, [GLOBAL].CONFIG.SystemConnectionString)
                        If dtRango IsNot Nothing AndAlso dtRango.Rows.Count > 0 Then
                            miFila = dtRango.Rows(0)
                            Try
                                ' The purchase price defaults to one column. If the divisor column
                                ' is positive, it becomes the amount divided by that column, for
                                ' example 500 / 4 = 125. Any conversion failure sets it to 0,
                                ' which skips the deviation check.
                                miPrecioCompra = CDbl(miFila(ResourceStrings.GetString(1443256491)).ToString())
                                If CDbl(miFila(ResourceStrings.GetString(1443250715)).ToString()) > 0 Then
                                    miPrecioCompra = CDbl(miFila(ResourceStrings.GetString(1443250696)).ToString()) / CDbl(miFila(ResourceStrings.GetString(1443250715)).ToString())
                                End If
                            Catch
                                miPrecioCompra = 0
                            End Try
                        Else
                            ' With no range row the edit is rejected without a message.
                            Return False
                        End If
                    Catch ex As Exception
                        MsgBox(String.Format(ResourceStrings.GetString(1443250745), ex.Message, miQuery))
                        Return False
                    End Try

                    Try
                        ' The deviation check needs the matching conversion type and a positive
                        ' purchase price. Otherwise the method returns True.
                        If miTipoDeConversion IsNot Nothing AndAlso miTipoDeConversion.ToUpper().Trim() = ResourceStrings.GetString(1443268942) AndAlso miPrecioCompra > 0 Then
                            Dim objBookPrecio As New CLS_Book_Document(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.GetString(1443274588)))
                            objBookPrecio.SetNumDocto(1)
                            miVariacionPermitida = CDbl(objBookPrecio.dtEnc.Rows(0)(ResourceStrings.GetString(1443242374)))
                            miPrecio = CDbl(dtgLista.CurrentRow.Cells(ResourceStrings.GetString(1443272800)).Value)
                            ' The deviation is a percentage of the entered price, for example
                            ' price 120 and purchase 100 give 16.67, and price 80 gives -25. A
                            ' price of 0 gives an infinite result with Double division, which
                            ' always exceeds the allowance.
                            miVariacion = (miPrecio - miPrecioCompra) * 100 / miPrecio
                            ' Takes the absolute value, so prices above and below the purchase
                            ' price are treated alike.
                            miVariacion = CDbl(IIf(miVariacion >= 0, miVariacion, miVariacion * -1))
                            If miVariacion > miVariacionPermitida Then
                                ' When the deviation exceeds the header's allowance, the user's
                                ' Yes or No answer decides the result.
                                Return MsgBox(String.Format(ResourceStrings.GetString(1443250792), Math.Round(miPrecioCompra, 5).ToString()), MsgBoxStyle.YesNo) = MsgBoxResult.Yes
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(String.Format(ResourceStrings.GetString(1443250862), ex.Message, miQuery))
                        Return False
                    End Try
                End If
                Return True
            End If
            ' Reached only when the unit cell is blank; after this message the method returns
            ' False.
            MessageBox.Show(String.Format(ResourceStrings.GetString(1443250948), ResourceStrings.GetString(1443249681)))

        Catch exthumb As Exception
            ' Errors not caught by the inner handlers are reported here, and the edit is rejected.
            MsgBox(String.Format(ResourceStrings.GetString(1443250977), exthumb.Message))
        End Try

        Return False
    End Function
#End Region
End Class
