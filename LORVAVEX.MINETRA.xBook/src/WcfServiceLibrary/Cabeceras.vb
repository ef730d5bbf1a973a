Namespace Global.LORVAVEX.MINETRA.WcfServiceLibrary

    ''' <summary>
    ''' Piezas de las consultas de ventas (facturas) que xBook.InvoicePayments.vb une con sus parámetros:
    ''' SELECT + TOPSELECT + "@IdFactura " + ALFINAL da el Estado y la moneda (Emitida) de una factura;
    ''' SELECT_IDCLIENTES + FROM_VENTAS + IDVENTAS_IN + "@IdVenta0, ..." + ALFINAL, el cliente y la forma de pago
    ''' de unas ventas. CREDITO es el tipo de pago a crédito, en mayúsculas.
    ''' </summary>
    Public NotInheritable Class Cabeceras
        Public Const [SELECT] As String = "SELECT "
        Public Const TOPSELECT As String = "TOP 1 Estado, Emitida FROM ventas WHERE IdVenta IN ("
        Public Const ALFINAL As String = ")"
        Public Const SELECT_IDCLIENTES As String = "SELECT idClientes, IdFormaPago"
        Public Const FROM_VENTAS As String = " FROM ventas"
        Public Const IDVENTAS_IN As String = " WHERE IdVenta IN ("
        Public Const CREDITO As String = "CREDITO"
    End Class

End Namespace
