-- The header table of the internal book eIntegratorConfig, a fixed table (CoreFoundation eBOOK
-- DataLayer.InternalBooks.CLS_IntegratorConfig_DAL): one integrator configuration per row, its key
-- (EK_), name (EN_), description (ED_), flags (EO_), book, view and schedule keys (EC_) and processes.
-- Columns from the DAL and DataLayer.VariablesInternalBooks. A deleted configuration keeps its row
-- with Id negated. The book is registered in CONF_BLOQ under its name, with this table.
CREATE TABLE eIntegratorConfig (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    EK_EIntegratorConfig NVARCHAR(50),
    EN_EIntegratorConfig NVARCHAR(255),
    ED_EIntegratorConfig NVARCHAR(255),
    EO_EIntegratorConfig BIT,
    EO_IsSummary BIT,
    EO_UseSchedule BIT,
    EC_Book NVARCHAR(100),
    EC_View NVARCHAR(100),
    EC_EProcessSchedule NVARCHAR(100),
    EN_EIdProcesadorAlta INT,
    EN_EIdProcesadorEdicion INT,
    EN_EIdProcesadorBaja INT,
    EN_ERefreshDataEvery INT
)
GO
INSERT INTO CONF_BLOQ (Name, Description, Status, IsInternalBook, HeaderTableName)
VALUES ('eIntegratorConfig', 'Configuración del integrador', 0, 1, 'eIntegratorConfig')
GO
