-- Suppliers of a contract's concepts (xBook FillCellFromQuery, xBook.Contracts.vb): a row's supplier by its
-- row key and part of its name. Columns from the given SQL.
CREATE TABLE GNT_CATPROVEEDORES (
    ROWNUMSFORGE INT,
    PROVEEDOR NVARCHAR(255)
)
GO
