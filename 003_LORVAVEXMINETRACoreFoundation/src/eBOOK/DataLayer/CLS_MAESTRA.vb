Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' A book's tables: the header (one row per document, NUM_DOC) and the detail (its lines, joined to
''' the header by RowId), with the fixed columns that CLS_BookDataset fills and stamps. A book whose
''' registry row names no table uses BOOK_H_{Id} and BOOK_D_{Id}.
''' </summary>
Public Class CLS_MAESTRA
    Inherits CLS_BaseDataObject

#Region "Variables"
    Private Const HeaderColumns As String = "NUM_DOC INT IDENTITY(1,1) PRIMARY KEY, RowId UNIQUEIDENTIFIER, IdBook INT, EntryBy NVARCHAR(50), EntryOn DATETIME, " &
        "UpdateBy NVARCHAR(50), UpdateOn DATETIME, Erased BIT, Valid BIT, Numbered INT, ShowedName NVARCHAR(255)"
    Private Const DetailColumns As String = "ID_DET INT IDENTITY(1,1) PRIMARY KEY, RowId UNIQUEIDENTIFIER, IdBook INT, EntryBy NVARCHAR(50), EntryOn DATETIME, " &
        "UpdateOn DATETIME, deleted BIT, Valid BIT, Numbered INT, ShowedName NVARCHAR(255)"
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Creates the header table unless it exists; 0 when it is there, negative on failure.
    ''' </summary>
    Public Function CreateTabEnc(ByVal TableName As String, ByVal TemplateId As Integer) As Integer
        Return CreateTable(TableName, HeaderColumns)
    End Function

    ''' <summary>
    ''' Creates the detail table unless it exists; 0 when it is there, negative on failure.
    ''' </summary>
    Public Function CreateTabDet(ByVal TableName As String, ByVal TemplateId As Integer) As Integer
        Return CreateTable(TableName, DetailColumns)
    End Function

    Public Function CreateBookTablesOnlyFixedFields(ByVal BookId As Integer) As Boolean
        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq(ConnectionString).GetBook(BookId)
        If Book Is Nothing Then Return False
        Return CreateTabEnc(HeaderTableName(Book), Book.TemplateId) >= 0 AndAlso CreateTabDet(DetailTableName(Book), Book.TemplateId) >= 0
    End Function

    ''' <summary>
    ''' The book whose header or detail table this is; 0 when none.
    ''' </summary>
    Public Function GetBookIdbyTableName(ByVal TableName As String) As Integer
        Dim Found As Object = ExecuteScalar("SELECT Id FROM CONF_BLOQ WHERE UPPER(HeaderTableName) = UPPER(@Table) OR UPPER(DetailTableName) = UPPER(@Table) " &
                                            "OR UPPER(@Table) IN ('BOOK_H_' + CAST(Id AS VARCHAR(10)), 'BOOK_D_' + CAST(Id AS VARCHAR(10)))", {"@Table"}, {TableName})
        Return If(Found Is Nothing, 0, CInt(Found))
    End Function

    ''' <summary>
    ''' The header table of the active book of this name; String.Empty when there is none.
    ''' </summary>
    Public Function GetHeaderTableName(ByVal BookName As String) As String
        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq(ConnectionString).GetBook(BookName)
        Return If(Book Is Nothing, String.Empty, HeaderTableName(Book))
    End Function

    Public Function GetDetailTableName(ByVal BookName As String) As String
        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq(ConnectionString).GetBook(BookName)
        Return If(Book Is Nothing, String.Empty, DetailTableName(Book))
    End Function

    Friend Shared Function HeaderTableName(ByVal Book As CLS_BookInfo) As String
        Return If(String.IsNullOrEmpty(Book.HeaderTableName), "BOOK_H_" & Book.Id, Book.HeaderTableName)
    End Function

    Friend Shared Function DetailTableName(ByVal Book As CLS_BookInfo) As String
        Return If(String.IsNullOrEmpty(Book.DetailTableName), "BOOK_D_" & Book.Id, Book.DetailTableName)
    End Function
#End Region

#Region "Métodos privados"
    Private Function CreateTable(ByVal TableName As String, ByVal Columns As String) As Integer
        Try
            If CInt(ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE UPPER(TABLE_NAME) = UPPER(@Table)", {"@Table"}, {TableName})) = 0 Then
                ExecuteNonQuery(String.Format("CREATE TABLE [{0}] ({1})", TableName, Columns), Nothing, Nothing)
            End If
            Return 0
        Catch ex As Exception
            Console.WriteLine(String.Format("No se pudo crear la tabla {0}: {1}", TableName, ex.Message))
            Return -1
        End Try
    End Function
#End Region

End Class
End Namespace
