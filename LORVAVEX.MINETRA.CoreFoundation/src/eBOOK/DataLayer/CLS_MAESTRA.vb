Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' A book's tables: the header (one row per document, NUM_DOC) and the detail (its lines, joined to
''' the header by RowId), with the fixed columns that CLS_BookDataset fills and stamps and a column for
''' each field of the book's template in that section. A book whose registry row names no table uses
''' BOOK_H_{Id} and BOOK_D_{Id}.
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
    ''' Creates the header table, with the template's header fields, unless it exists; 0 when it is
    ''' there, negative on failure.
    ''' </summary>
    Public Function CreateTabEnc(ByVal TableName As String, ByVal TemplateId As Integer) As Integer
        Return CreateTable(TableName, HeaderColumns, TemplateId, "E"c)
    End Function

    ''' <summary>
    ''' Creates the detail table, with the template's detail fields, unless it exists; 0 when it is
    ''' there, negative on failure.
    ''' </summary>
    Public Function CreateTabDet(ByVal TableName As String, ByVal TemplateId As Integer) As Integer
        Return CreateTable(TableName, DetailColumns, TemplateId, "D"c)
    End Function

    Public Function CreateBookTablesOnlyFixedFields(ByVal BookId As Integer) As Boolean
        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq(ConnectionString).GetBook(BookId)
        If Book Is Nothing Then Return False
        Return CreateTabEnc(HeaderTableName(Book), 0) >= 0 AndAlso CreateTabDet(DetailTableName(Book), 0) >= 0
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
    Private Function CreateTable(ByVal TableName As String, ByVal Columns As String, ByVal TemplateId As Integer, ByVal Section As Char) As Integer
        Try
            If CInt(ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE UPPER(TABLE_NAME) = UPPER(@Table)", {"@Table"}, {TableName})) = 0 Then
                ExecuteNonQuery(String.Format("CREATE TABLE [{0}] ({1}{2})", TableName, Columns, String.Concat(FieldColumns(TemplateId, Section))), Nothing, Nothing)
            End If
            Return 0
        Catch ex As Exception
            Console.WriteLine(String.Format("No se pudo crear la tabla {0}: {1}", TableName, ex.Message))
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' A column for each field of the template in this section ("E" header, "D" detail), named as the
    ''' field and typed as Functions.InsertinBook stores it: text and key NVARCHAR of the field's length,
    ''' date DATETIME, yes/no BIT, the DOC_CVE02 yes-type NVARCHAR(50) (the length CLS_Template_Fields
    ''' gives it); none for template 0. Number fields get none: CLS_Doc_Num03 can't load them (By.p).
    ''' </summary>
    Private Function FieldColumns(ByVal TemplateId As Integer, ByVal Section As Char) As IEnumerable(Of String)
        If TemplateId = 0 Then Return {}
        Dim Texts = CLS_DOC_GRL01.FindBy(New CLS_DOC_GRL01 With {.ConnectionString = ConnectionString, .Cve_Doc = TemplateId, .Tipo_Sec = Section}).Select(
            Function(Field) String.Format(", [{0}] {1}", Field.Nombre, If(Field.F_Obs = "1"c, "DATETIME", If(Field.F_Obs = "3"c, "BIT", "NVARCHAR(" & If(Field.Longitud > 0, CStr(Field.Longitud), "MAX") & ")"))))
        Dim Others = (New CLS_DOC_CVE02 With {.ConnectionString = ConnectionString}).FindBy(New CLS_TemplateFieldInfo With {.TemplateId = TemplateId, .SectionType = Section, .FieldType = My.Resources.Ltr_YesPhrase.ToUpper})
        Return Texts.Concat(Others.Select(Function(Field) String.Format(", [{0}] NVARCHAR(50)", Field.FieldName)))
    End Function
#End Region

End Class
End Namespace
