-- The document types (tipodocto) with their flow; xBook's ValidateBookCounters takes flow 3 as an
-- outgoing one (-1). Columns from the given SQL.
CREATE TABLE cfgdoctos (
    tipodocto VARCHAR(20),
    tipoFlujo INT
)
GO
