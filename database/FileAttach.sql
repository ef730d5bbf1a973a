-- The files attached to a record, keyed by the program (ProgramSec) and the record's id (IdSec)
-- (CoreFoundation eBOOK DataLayer CLS_FileAttach; CLS_Book.GetRelatedFileName reads a book's file,
-- ProgramSec "eBook_Book"). Columns from CLS_FileAttachInfo's properties.
CREATE TABLE FileAttach (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    FileName NVARCHAR(255),
    FileData VARBINARY(MAX),
    FileSize INT,
    AttachDate DATETIME,
    ContentType NVARCHAR(100),
    ProgramSec NVARCHAR(50),
    IdSec INT
)
GO
