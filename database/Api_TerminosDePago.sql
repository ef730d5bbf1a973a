-- Payment terms grouped in folders (xBook AssignNextNumber, xBook.SalesLookups.vb, through ComandosSql.LibrosEvrera):
-- a folder row (EsCarpeta 1) of a contract keeps the next consecutive number given to a new book.
CREATE TABLE Api_TerminosDePago (
    Contrato INT,
    Descripcion NVARCHAR(100),
    Consecutivo INT,
    EsCarpeta BIT
)
GO
