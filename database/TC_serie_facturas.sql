-- The invoice series of each business unit (xBook.eFact_ValidaSerieFacturas: the last document of the
-- active series, estado 1, is the only number it takes). Columns from the given SQL.
CREATE TABLE TC_serie_facturas (
    uen VARCHAR(20),
    serie VARCHAR(20),
    ultimo_documento INT,
    estado INT
)
GO
