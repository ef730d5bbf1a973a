-- Banquet orders (xBook GetProjectOrderDescription, xBook.SalesLookups.vb): each service plan finds its order by
-- another key (PPASO IdVente, ACCOR NumeroReserva, SOL Contrato, ESMIE llave). Columns from the given SQL.
CREATE TABLE VillasBanquetes (
    IdVente INT,
    NumeroReserva INT,
    Contrato INT,
    llave INT,
    NOMBRE NVARCHAR(255),
    TIPO_EVENTO NVARCHAR(100),
    NOMBRE_SALON NVARCHAR(100),
    MOTIVO_EVENTO NVARCHAR(100),
    Salon NVARCHAR(100)
)
GO
