-- The e-invoicing remittance guides (xBook.eFact_ValidaSerieFacturas reads the business unit, uen, of
-- the first one). Columns from the given SQL.
CREATE TABLE TC_guia_rem (
    uen VARCHAR(20)
)
GO
