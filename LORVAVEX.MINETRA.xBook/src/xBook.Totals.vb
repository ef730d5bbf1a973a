Imports LORVAVEX.EVRERA

' The routines that xBook.FunctionDispatch, xBook.Contracts, xBook.VillaBanquets and xBook.SalesLookups call and that no file held: the totals that follow each
' duration-and-price chain, the contract variant of that chain, and the contract's NoFacturar flag.
Partial Public Class xBook

    ''' <summary>
    ''' Contract total: TotalAPagar is the sum, over the children of every installation, of the concept's
    ''' units (NumeroUnidades, which DorrariaDuracionEvento sets to the days) times its unit price.
    ''' </summary>
    Public Shared Function Totales(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            If Book.ContratoGeneral IsNot Nothing Then
                Dim total As Decimal = 0
                For Each instalacion In Book.ContratoGeneral.Instalaciones
                    For Each item In instalacion.Children
                        total += CDec(item.Concepto.NumeroUnidades) * CDec(item.Concepto.PrecioUnitario)
                    Next
                Next
                Book.ContratoGeneral.AsignarValor("TotalAPagar", total)
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Totales: {0}", ex.Message))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Duration and price on the contract, like its siblings: the event's days into its packages' units,
    ''' then the total.
    ''' </summary>
    Public Shared Function TecmEventoDuracPrecio(ByVal Book As Object, ByVal sender As Object) As Boolean
        DorrariaDuracionEvento(Book, sender)
        Return Totales(Book, sender)
    End Function

    ''' <summary>
    ''' The NoFacturar flag follows the contract's stored NoFacturar value (1 or True: not billed).
    ''' </summary>
    Public Shared Function Coparmex_NoFacturar(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            If Book.ContratoGeneral IsNot Nothing Then
                Dim valor As String = If(Book.ContratoGeneral.ObtenerValor("NoFacturar"), String.Empty).ToString.Trim
                Book.ContratoGeneral.NoFacturar("NoFacturar", valor = "1" OrElse valor.ToUpper = "TRUE")
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Coparmex_NoFacturar: {0}", ex.Message))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes into the "Total" cell the sum of the prices that CamBanqRentaSalon put in the "Convenção" and
    ''' "SyncTrain" cells (controls found by their parent's name, like its siblings).
    ''' </summary>
    Public Shared Function CamBanqTotales(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            Dim total As Decimal = 0
            Dim celdaTotal As Object = Nothing
            If Not Book Is Nothing Then
                For Each ws In Book.Workbook.Worksheets
                    For Each ctl In ws.Controls
                        If ctl.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                            Select Case ctl.Parent.Name.ToString.Trim
                                Case "Convenção", "SyncTrain"
                                    total += CDec(Val(ctl.Range.Value))
                                Case "Total"
                                    celdaTotal = ctl
                            End Select
                        End If
                    Next
                Next
            End If
            If celdaTotal IsNot Nothing Then celdaTotal.Range.Value = total
            Return True
        Catch ex As Exception
            MessageBox.Show("Error totales: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores in the Name of "TotalCheckOut"'s parent the sum of the totals that VillBanqRentaSalon stored in
    ''' the Names of "UmtCheckOut"'s and "UmbCheckOut"'s parents.
    ''' </summary>
    Public Shared Function VillBanqTotales(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            Dim total As Decimal = 0
            Dim banqTotal As Object = Nothing
            If Not Book Is Nothing Then
                For Each o In Book.GBoxControles.Controls
                    For Each p In o.Controls
                        If p.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                            Select Case p.Name.ToString.Trim
                                Case "UmtCheckOut", "UmbCheckOut"
                                    total += CDec(Val(p.Parent.Name))
                                Case "TotalCheckOut"
                                    banqTotal = p
                            End Select
                        End If
                    Next
                Next
            End If
            If banqTotal IsNot Nothing Then banqTotal.Parent.Name = total.ToString
            Return True
        Catch ex As Exception
            MessageBox.Show("Error totales:" + ex.Message)
            Return False
        End Try
    End Function

End Class
