-- The line items of the eBook v5 documents, one row each (xBook's folio checks compare their count
-- with the lines typed). Columns from the given SQL.
CREATE TABLE BookPartidasV5 (
    documento VARCHAR(50)
)
GO
