-- The help dictionary (CoreFoundation eBOOK DataLayer CLS_HELP, through BusinessLayer
-- CLS_Template_Fields.Help and dataIsValid): each help lists the columns Campo1..Campo6 of its table
-- TabNom under Header1..Header6; a value is in the help when Campo1 holds it. Columns from
-- CLS_TabEstInfo.FieldName; Estatus 1 active, 0 inactive.
CREATE TABLE TAB_EST (
    Tab_id INT IDENTITY(1,1) PRIMARY KEY,
    Clave NVARCHAR(100),
    Descrip NVARCHAR(255),
    TabNom NVARCHAR(128),
    Campo1 NVARCHAR(128),
    Campo2 NVARCHAR(128),
    Campo3 NVARCHAR(128),
    Campo4 NVARCHAR(128),
    Campo5 NVARCHAR(128),
    Campo6 NVARCHAR(128),
    Header1 NVARCHAR(128),
    Header2 NVARCHAR(128),
    Header3 NVARCHAR(128),
    Header4 NVARCHAR(128),
    Header5 NVARCHAR(128),
    Header6 NVARCHAR(128),
    BLQMulti INT,
    FilterId INT,
    Estatus INT
)
GO
