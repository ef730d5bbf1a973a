Namespace Funciones_xBook

    ''' <summary>
    ''' Piezas de SQL que xBook une en una sola sentencia (xBook.SalesLookups.vb).
    ''' </summary>
    Public NotInheritable Class ComandosSql

        ''' <summary>
        ''' Saldos de un cliente: ObtenerClientesConFacturasYSaldoDetalle(c) declara @IdCliente y da sus facturas
        ''' pendientes; ObtenerSaldosDetalladosConsignacion() y UnionTodosTipoMovimiento() les unen sus ventas
        ''' en consignación y sus notas de crédito. Columnas: Movimiento, Cuenta, Condiciones, Fecha, Documento,
        ''' DESCRIPCION (el cliente), Moneda y Saldo.
        ''' </summary>
        Public NotInheritable Class CxC

            Public Shared Function ObtenerClientesConFacturasYSaldoDetalle(ByVal Cliente As String) As String
                Return String.Format("DECLARE @IdCliente INT = {0} ", CLng(Cliente)) &
                    "SELECT 'FACTURA' AS Movimiento, c.Cuenta, v.Condiciones, v.Fecha, v.IdVenta AS Documento, c.DESCRIPCION, v.Emitida AS Moneda, v.liquido AS Saldo " &
                    "FROM ventas v LEFT JOIN Clientes c ON c.idClientes = v.idClientes " &
                    "WHERE v.idClientes = @IdCliente AND v.Estado = 'Pendiente' AND v.Consignacion = 0"
            End Function

            Public Shared Function ObtenerSaldosDetalladosConsignacion() As String
                Return " UNION ALL SELECT 'CONSIGNACION', c.Cuenta, v.Condiciones, v.Fecha, v.IdVenta, c.DESCRIPCION, v.Emitida, v.liquido " &
                    "FROM ventas v LEFT JOIN Clientes c ON c.idClientes = v.idClientes " &
                    "WHERE v.idClientes = @IdCliente AND v.Estado = 'Pendiente' AND v.Consignacion = 1"
            End Function

            Public Shared Function UnionTodosTipoMovimiento() As String
                Return " UNION ALL SELECT cc.TipoComprobante, c.Cuenta, v.Condiciones, cc.Fecha, cc.IdFactura, c.DESCRIPCION, v.Emitida, -cc.Monto " &
                    "FROM CabCreditos cc LEFT JOIN Clientes c ON c.idClientes = cc.idClientes LEFT JOIN ventas v ON v.IdVenta = cc.IdFactura " &
                    "WHERE cc.idClientes = @IdCliente"
            End Function

        End Class

        ''' <summary>
        ''' Carpetas de los términos de pago (Api_TerminosDePago): ObtenerCarpetas() da el consecutivo de cada una
        ''' como IdVenteEvente; quien llama le añade WHERE Contrato = ..., y AgrupaCArpetas() deja solo las filas
        ''' de carpeta, en un SELECT o en un UPDATE.
        ''' </summary>
        Public NotInheritable Class LibrosEvrera

            Public Shared Function ObtenerCarpetas() As String
                Return "SELECT Consecutivo AS IdVenteEvente FROM Api_TerminosDePago"
            End Function

            Public Shared Function AgrupaCArpetas() As String
                Return " AND EsCarpeta = 1"
            End Function

        End Class

    End Class

End Namespace
