-- The structures of the accounting auxiliaries (xBook's accounting catalogue checks: a Titulo of N, S or
-- X blocks the entry of its Codigo). Columns from the given SQL.
CREATE TABLE C_AUXILIARES (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    Codigo VARCHAR(50),
    Titulo VARCHAR(100)
)
GO
