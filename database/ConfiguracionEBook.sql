-- The eBook v5 configuration (xBook's folio checks eFact_ValidaFolioFactura and
-- eFact_ValidaFolioConcepto read the database of its first row, baseDatos, that holds BookDocumentosV5
-- and BookPartidasV5). Columns from the given SQL.
CREATE TABLE ConfiguracionEBook (
    baseDatos VARCHAR(128)
)
GO
