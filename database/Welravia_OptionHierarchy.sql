-- The menu options placed in the menu tree (CoreFoundation Welravia DataLayer.CLS_RibbonConfiguration.GetUnassignedOptionMenu).
CREATE TABLE Welravia_OptionHierarchy (
    OptionMenuId INT NOT NULL
)
GO
