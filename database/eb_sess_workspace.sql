-- The report session workspaces (CoreFoundation eBOOK DataLayer CLS_SessWorkSpace: New(Id), Insert,
-- Update, FindBy). Chain and SqlStatement are each split across three 2,000-character columns.
CREATE TABLE eb_sess_workspace (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    WSREPORT_ID INT,
    USER_INI NVARCHAR(50),
    CHAIN1 NVARCHAR(2000),
    CHAIN2 NVARCHAR(2000),
    CHAIN3 NVARCHAR(2000),
    SQL1 NVARCHAR(2000),
    SQL2 NVARCHAR(2000),
    SQL3 NVARCHAR(2000),
    ACTUAL_PROMPTS NVARCHAR(2000),
    FILTER_SELECTION NVARCHAR(2000),
    ADIT_INFO1 NVARCHAR(2000),
    ADIT_INFO2 NVARCHAR(2000),
    ADIT_INFO3 NVARCHAR(2000)
)
GO
