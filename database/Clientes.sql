-- Customers (xBook cxcObtenerFacturasDelCliente, xBook.SalesLookups.vb, through ComandosSql.CxC): the description
-- and receivables account shown with each balance.
CREATE TABLE Clientes (
    idClientes INT PRIMARY KEY,
    DESCRIPCION NVARCHAR(255),
    Cuenta NVARCHAR(50)
)
GO
