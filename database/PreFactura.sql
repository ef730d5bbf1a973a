-- Pre-invoices (xBook ObtenPaisEstadoDePrefactura and ObtenerCuentasReferenciadas, xBook.SalesLookups.vb), found by
-- their reference. Columns from the given SQL.
CREATE TABLE PreFactura (
    Referencia INT,
    Pais NVARCHAR(50),
    ESTADO NVARCHAR(50),
    CUENTA NVARCHAR(50),
    REFERENCIA_CR NVARCHAR(50)
)
GO
