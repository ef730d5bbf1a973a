-- Credit notes on invoices in dollars (xBook ShowInvoicePayment, xBook.InvoicePayments.vb: the latest one's voucher type)
-- and in a customer's balances (ComandosSql.CxC). Columns from the given SQL.
CREATE TABLE CabCreditos (
    IdCabCredito INT IDENTITY(1,1) PRIMARY KEY,
    IdFactura INT,
    idClientes INT,
    TipoComprobante NVARCHAR(50),
    Fecha DATETIME,
    Monto DECIMAL(18,2)
)
GO
