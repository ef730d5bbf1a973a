-- The accounts of each auxiliary structure (IdPrincipal: C_AUXILIARES.Id); xBook's accounting
-- catalogue checks take only the codes listed here. Columns from the given SQL.
CREATE TABLE C_AUXILIARES_DETALLE (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    IdPrincipal INT,
    Codigo VARCHAR(50)
)
GO
