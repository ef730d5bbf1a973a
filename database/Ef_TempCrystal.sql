-- The report files kept while a report is worked on, one per Id (CoreFoundation eBOOK DataLayer
-- CLS_FileAttach.UpdatedbEf_TempCrystal, which replaces a file's data).
CREATE TABLE Ef_TempCrystal (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    FileData VARBINARY(MAX)
)
GO
