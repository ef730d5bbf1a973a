-- The configured ribbon pages (CoreFoundation Welravia DataLayer.CLS_RibbonConfiguration.PageAlreadyExists).
CREATE TABLE Welravia_PageConfiguration (
    PageId INT NOT NULL
)
GO
