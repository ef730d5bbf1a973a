-- Credit notes on invoices in euros and dollars (xBook ShowInvoicePayment, xBook.InvoicePayments.vb). Columns from the
-- given SQL.
CREATE TABLE CabCreditosEuro (
    IdCabCredito INT IDENTITY(1,1) PRIMARY KEY,
    IdFactura INT,
    IdCliente INT,
    TipoComprobante NVARCHAR(50)
)
GO
