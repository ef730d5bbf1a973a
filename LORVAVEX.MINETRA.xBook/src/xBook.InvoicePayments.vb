' Payment-grid handlers for invoices, each taking a late-bound context and returning Boolean; they
' read cells through ObtenerValor, query the database through ConsultarTabla, and write results
' back with AsignarValor or directly into DataGridView cells. The handlers share no fields; their
' shared state is the grids reached through the context (grvPagoFacturas, genGridCreditos, grvfp).
' LoadRowValue fills the IdFormaPago cell of genGridCreditos, which FillRowAmount then reads as
' the payment type that decides the amount. Every handler catches its own exceptions and shows
' them in a MessageBox instead of passing them on.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Security.Principal
Imports LORVAVEX.MINETRA.WcfServiceLibrary
Imports System.ServiceModel
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]

Partial Public Class xBook

    ''' <summary>
    ''' Runs one parameterized query against CONFIG.SystemConnectionString and returns its rows in a
    ''' new DataTable, which is empty when nothing matches.
    ''' </summary>
    Private Shared Function ConsultarTabla(ByVal consulta As String, ByVal ParamArray parametros As SqlParameter()) As DataTable
        Dim tabla As New DataTable()
        Using conexion As New SqlConnection(CONFIG.SystemConnectionString)
            Using comando As New SqlCommand(consulta, conexion)
                ' Callers build new SqlParameter objects for each call, because a parameter
                ' already added to another command's collection cannot be added again.
                comando.Parameters.AddRange(parametros)
                Using adaptador As New SqlDataAdapter(comando)
                    ' Fill opens and closes the connection itself, so no explicit Open is needed
                    ' inside the Using blocks.
                    adaptador.Fill(tabla)
                End Using
            End Using
        End Using
        Return tabla
    End Function

    ''' <summary>
    ''' Opens the payment form for the invoice selected in grvPagoFacturas, but only when that
    ''' invoice is still "Pendiente"; the voucher type passed to the form comes from the newest
    ''' credit header for that invoice and client.
    ''' </summary>
    Private Shared Function ShowInvoicePayment(ByVal contexto As Object, ByVal parametro As Object) As Boolean
        Dim idFactura As String = String.Empty
        Dim idCliente As String = String.Empty
        Dim TipoComprobante As String = "FACTURA"
        ' Captured once, so the form gets the moment the handler started.
        Dim FechaPago As Date = Now
        Try
            If (contexto.CompararVariables.grvPagoFacturas IsNot Nothing) Then
                idFactura = contexto.CompararVariables.grvPagoFacturas.ObtenerValor("IdFactura").ToString().Trim
                idCliente = contexto.CompararVariables.grvPagoFacturas.ObtenerValor("idClientes").ToString().Trim

                ' Both the invoice and client ids must be present, because the credit lookups
                ' below filter on both of them.
                If (Not String.IsNullOrEmpty(idFactura) And Not String.IsNullOrEmpty(idCliente)) Then
                    Dim dt As DataTable = Nothing

                    dt = ConsultarTabla(Cabeceras.SELECT + Cabeceras.TOPSELECT + "@IdFactura " + Cabeceras.ALFINAL, New SqlParameter("@IdFactura", idFactura))
                    If dt IsNot Nothing Then
                        If (dt.Rows.Count > 0) Then
                            Dim EstadoFactura As String = String.Empty
                            EstadoFactura = dt.Rows(0).Item("Estado").ToString.Trim
                            Dim Emitida As String = dt.Rows(0).Item("Emitida").ToString.Trim

                            ' Any state other than exactly "Pendiente" (after trimming) ends here
                            ' with True and no form, so paid or cancelled invoices are not
                            ' reopened.
                            If EstadoFactura <> "Pendiente" Then Return True

                            Dim dtCabCreditos As DataTable = Nothing
                            If Emitida = "DOLARES" Then
                                ' ORDER BY IdCabCredito DESC makes row 0 the newest header; with
                                ' credits 7 and 9 on file, the TipoComprobante of 9 is used.
                                dtCabCreditos = ConsultarTabla("SELECT TipoComprobante FROM CabCreditos WHERE IdFactura = @IdFactura AND idClientes = @IdCliente ORDER BY IdCabCredito DESC", New SqlParameter("@IdFactura", idFactura), New SqlParameter("@IdCliente", idCliente))
                                If dtCabCreditos IsNot Nothing AndAlso dtCabCreditos.Rows.Count > 0 Then
                                    TipoComprobante = dtCabCreditos.Rows(0).Item("TipoComprobante").ToString.Trim
                                End If
                            End If

                            ' "EU-DOL" invoices use CabCreditosEuro, whose client column is
                            ' IdCliente rather than idClientes; for any other Emitida value
                            ' TipoComprobante stays "FACTURA".
                            If Emitida = "EU-DOL" Then
                                dtCabCreditos = ConsultarTabla("SELECT TipoComprobante FROM CabCreditosEuro WHERE IdFactura = @IdFactura AND IdCliente = @IdCliente ORDER BY IdCabCredito DESC", New SqlParameter("@IdFactura", idFactura), New SqlParameter("@IdCliente", idCliente))
                                If dtCabCreditos IsNot Nothing AndAlso dtCabCreditos.Rows.Count > 0 Then
                                    TipoComprobante = dtCabCreditos.Rows(0).Item("TipoComprobante").ToString.Trim
                                End If
                            End If

                            ' A blank TipoComprobante stored on the credit header falls back to
                            ' "FACTURA", so the form never receives an empty type.
                            If TipoComprobante.ToString.Trim() = String.Empty Then
                                TipoComprobante = "FACTURA"
                            End If
                            Funciones.frmPagosAfacturas(idFactura, idCliente, TipoComprobante, FechaPago, True)
                            Return True
                        End If
                    End If
                End If
            End If
            ' Every path without an exception returns True; the Catch below falls through to End
            ' Function and so returns the default False.
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al tratar de proceder con la Facutra: " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fills the current row of the grid passed in parametro with the payment type and the sale's
    ''' liquido amount, using the payment type selected in contexto.grvfp.
    ''' </summary>
    Private Shared Function UpdateGridRowAmount(ByVal contexto As Object, ByVal parametro As Object) As Boolean
        Try
            Dim grvFactElect As DataGridView = Nothing
            Dim TipoPago As String = String.Empty
            Dim IDFACTURALISTA As String = String.Empty
            Dim IdVenta As String = String.Empty
            Dim MontoFactura As Double = 0.0

            If (contexto.grvfp IsNot Nothing) Then
                Try
                    ' A failed cast is reported here but leaves grvFactElect as Nothing, so the
                    ' row access below then throws into the outer Catch.
                    grvFactElect = CType(parametro, DataGridView)
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error al tratar de obtener el objeto: {0}", ex.Message))
                End Try

                TipoPago = contexto.grvfp.ObtenerValor("TipoPago").ToString.Trim

                ' The row is processed only when its IdVenta cell is non-blank.
                If grvFactElect.CurrentRow.Cells("IdVenta").Value.ToString().Trim <> String.Empty Then
                    IDFACTURALISTA = grvFactElect.CurrentRow.Cells("IdVenta").Value.ToString().Trim
                End If


                If Not String.IsNullOrEmpty(IDFACTURALISTA) Then


                    ' An empty payment type is treated as "RAPIDA", so a row with no selection
                    ' still gets the full amount.
                    If String.IsNullOrEmpty(TipoPago) Then TipoPago = "RAPIDA"

                    ' The IdFactura cell supplies the value bound to @IdVenta in the ventas
                    ' lookup.
                    IdVenta = grvFactElect.CurrentRow.Cells("IdFactura").Value.ToString.Trim
                    Dim dt As DataTable = Nothing

                    dt = ConsultarTabla("SELECT IdFormaPago, MontoFactura = ventas.liquido FROM ventas WHERE ventas.IdVenta = @IdVenta", New SqlParameter("@IdVenta", IdVenta))

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        ' RAPIDA, CREDITO and QUICK all take ventas.liquido; any other type leaves
                        ' MontoFactura at 0.0, so for example "CHEQUE" writes 0 into
                        ' PagoCancelado.
                        Select Case TipoPago
                            Case Is = "RAPIDA"
                                ' CDbl parses the text with the current culture, so the decimal
                                ' separator in liquido's string form must match it.
                                MontoFactura = CDbl(dt.Rows(0).Item("MontoFactura").ToString.Trim)
                            Case Is = "CREDITO"
                                MontoFactura = CDbl(dt.Rows(0).Item("MontoFactura").ToString.Trim)
                            Case Is = "QUICK"
                                MontoFactura = CDbl(dt.Rows(0).Item("MontoFactura").ToString.Trim)
                        End Select
                        ' Both cells are written only when the sale was found; otherwise the row
                        ' keeps its earlier values.
                        grvFactElect.CurrentRow.Cells("FRMPagoFactura").Value = TipoPago
                        grvFactElect.CurrentRow.Cells("PagoCancelado").Value = MontoFactura
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al tatar de procesar la informacion: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Same amount rule as UpdateGridRowAmount, but the payment type comes from genGridCreditos'
    ''' IdFormaPago cell and the result goes to grvPagoFacturas through AsignarValor.
    ''' </summary>
    Private Shared Function FillRowAmount(ByVal contexto As Object, ByVal parametro As Object) As Boolean
        Try
            Dim TipoPago As String = String.Empty : Dim dt As DataTable : Dim MontoFactura As Double = 0.0 : Dim IDFACTURALISTA As String = String.Empty

            ' Both grids must exist because one supplies the payment type and the other both the
            ' invoice id and the target cell.
            If (contexto.CompararVariables.genGridCreditos IsNot Nothing And contexto.CompararVariables.grvPagoFacturas IsNot Nothing) Then

                TipoPago = contexto.CompararVariables.genGridCreditos.ObtenerValor("IdFormaPago").ToString.Trim

                IDFACTURALISTA = contexto.CompararVariables.grvPagoFacturas.ObtenerValor("IdFactura").ToString().Trim


                If Not String.IsNullOrEmpty(IDFACTURALISTA) Then


                    If String.IsNullOrEmpty(TipoPago) Then TipoPago = "RAPIDA"

                    dt = Nothing


                    ' The invoice id from grvPagoFacturas is matched against ventas.IdVenta.
                    dt = ConsultarTabla("SELECT IdFormaPago, MontoFactura = ventas.liquido FROM ventas WHERE ventas.IdVenta = @IdVenta", New SqlParameter("@IdVenta", IDFACTURALISTA))

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        Select Case TipoPago
                            Case Is = "RAPIDA"
                                MontoFactura = CDbl(dt.Rows(0).Item("MontoFactura").ToString.Trim)
                            Case Is = "CREDITO"
                                MontoFactura = CDbl(dt.Rows(0).Item("MontoFactura").ToString.Trim)
                            Case Is = "QUICK"
                                MontoFactura = CDbl(dt.Rows(0).Item("MontoFactura").ToString.Trim)
                        End Select
                        ' When the sale exists but the payment type is not one of the three names,
                        ' PagoCancelado is set to 0.
                        contexto.CompararVariables.grvPagoFacturas.AsignarValor("PagoCancelado", MontoFactura)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al tatar de procesar la informacion: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Fills an empty IdFormaPago in genGridCreditos from the sales listed in grvPagoFacturas'
    ''' FRMPagoFactura cell, read as a comma-separated list of sale ids.
    ''' </summary>
    Private Shared Function LoadRowValue(ByVal contexto As Object, ByVal parametro As Object) As Boolean
        Try
            Dim dt As DataTable : Dim IDFACTURALISTA As String = String.Empty : Dim frmPagoFactura As String = String.Empty

            If (contexto.CompararVariables.genGridCreditos IsNot Nothing) Then

                IDFACTURALISTA = contexto.CompararVariables.genGridCreditos.ObtenerValor("IdFormaPago").ToString().Trim
                ' grvPagoFacturas is read here without its own Nothing check; if it is missing the
                ' access throws into the Catch.
                frmPagoFactura = contexto.CompararVariables.grvPagoFacturas.ObtenerValor("FRMPagoFactura").ToString().Trim

                ' Runs only when no payment form is set yet and there is a list to look up, so an
                ' existing IdFormaPago is never overwritten.
                If (String.IsNullOrEmpty(IDFACTURALISTA) And Not String.IsNullOrEmpty(frmPagoFactura)) Then

                    dt = Nothing
                    Dim valoresVenta As String() = frmPagoFactura.Split(","c)
                    Dim nombresVenta As New List(Of String)
                    Dim parametrosVenta As New List(Of SqlParameter)
                    ' Each id gets its own numbered parameter: "12, 15" becomes @IdVenta0 = "12"
                    ' and @IdVenta1 = "15", and only the names "@IdVenta0, @IdVenta1" are joined
                    ' into the IN clause, never the values.
                    For i As Integer = 0 To valoresVenta.Length - 1
                        nombresVenta.Add("@IdVenta" & i.ToString())
                        parametrosVenta.Add(New SqlParameter("@IdVenta" & i.ToString(), valoresVenta(i).Trim()))
                    Next
                    dt = ConsultarTabla(Cabeceras.SELECT_IDCLIENTES + Cabeceras.FROM_VENTAS + Cabeceras.IDVENTAS_IN + String.Join(", ", nombresVenta) + Cabeceras.ALFINAL, parametrosVenta.ToArray())
                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        Dim idFormaPago As String = String.Empty
                        idFormaPago = dt.Rows(0).Item("IdFormaPago").ToString.Trim

                        ' Only the first returned row's IdFormaPago is used, even when the listed
                        ' sales carry different ones.
                        contexto.CompararVariables.genGridCreditos.AsignarValor("IdFormaPago", idFormaPago)


                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al tatar de procesar la informacion: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' For credit payments, shifts two values in the grvfp row: TipoPago receives the IdFormaPago
    ''' value and IdFormaPago receives the IdVentas value.
    ''' </summary>
    Private Shared Function ValidateAndSetFields(ByVal contexto As Object, ByVal parametro As Object) As Boolean
        Try

            If (contexto.FormularioPago.grvfp IsNot Nothing) Then
                Dim TipoPago As String : Dim idFormaPago As String : Dim idventa As String

                TipoPago = contexto.FormularioPago.grvfp.ObtenerValor("TipoPago").ToString.Trim
                idFormaPago = contexto.FormularioPago.grvfp.ObtenerValor("IdFormaPago").ToString.Trim
                ' All three values are read before any write, so the shift below uses the original
                ' cells rather than ones already overwritten.
                idventa = contexto.FormularioPago.grvfp.ObtenerValor("IdVentas").ToString.Trim

                If Not String.IsNullOrEmpty(TipoPago) Then
                    ' Only TipoPago is uppercased, so Cabeceras.CREDITO must be stored in
                    ' uppercase for "credito" or "Credito" to match.
                    If TipoPago.ToString.ToUpper = Cabeceras.CREDITO Then
                        contexto.FormularioPago.grvfp.AsignarValor("TipoPago", idFormaPago)
                        contexto.FormularioPago.grvfp.AsignarValor("IdFormaPago", idventa)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al tatar de procesar la informacion: {0}", ex.Message))
        End Try

    End Function
End Class
