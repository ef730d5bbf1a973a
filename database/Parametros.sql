-- System parameters by name (xBook.SalesLookups.vb): PAIS (ObtenPaisEstadoDePrefactura) and CarpetaParaLibrosApi,
-- the contract of the default folder of payment terms (AssignNextNumber). Columns from the given SQL.
CREATE TABLE Parametros (
    Parametro NVARCHAR(50) PRIMARY KEY,
    Valor NVARCHAR(255)
)
GO
