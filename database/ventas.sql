-- Sales, that is invoices (IdVenta is the invoice's id), of xBook.SalesLookups.vb and xBook.InvoicePayments.vb: status, currency
-- (Emitida), payment form and net amount (liquido); Consignacion marks a sale on consignment.
-- Columns from the given SQL, ComandosSql.CxC and Cabeceras.
CREATE TABLE ventas (
    IdVenta INT IDENTITY(1,1) PRIMARY KEY,
    idClientes INT,
    Fecha DATETIME,
    Condiciones NVARCHAR(100),
    Emitida NVARCHAR(20),
    Estado NVARCHAR(20),
    IdFormaPago NVARCHAR(20),
    liquido DECIMAL(18,2),
    Consignacion BIT DEFAULT 0
)
GO
