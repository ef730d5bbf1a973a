-- The files attached to one field of a book's record: one per book, section, row and field
-- (CoreFoundation eBOOK DataLayer CLS_FileFieldAttachmentDAO, under CLS_FileFieldAttachmentBAL).
-- Columns from CLS_FileFieldAttachInfo's properties.
CREATE TABLE FileFieldAttach (
    Id INT IDENTITY(1,1) PRIMARY KEY,
    FileName NVARCHAR(255),
    FileSize FLOAT,
    FileData VARBINARY(MAX),
    UploadDate DATETIME,
    ContentType NVARCHAR(100),
    BookId INT,
    SectionType NVARCHAR(10),
    RowId INT,
    UserInitials NVARCHAR(50),
    FieldName NVARCHAR(100)
)
GO
