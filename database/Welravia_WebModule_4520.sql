-- The programs whose options the ribbon lists (CoreFoundation Welravia DataLayer.CLS_RibbonConfiguration.GetOptionMenu).
CREATE TABLE Welravia_WebModule_4520 (
    ProgramaId INT NOT NULL
)
GO
