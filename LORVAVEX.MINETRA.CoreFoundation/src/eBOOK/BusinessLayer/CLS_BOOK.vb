' Business layer for books: it loads, saves and looks up book records and builds their database
' tables, mostly by handing each call to a data-layer object that holds the connection string. The
' constructor takes the connection string from the global configuration, and the ConnectionString
' setter passes any new value on to that data-layer object; helpers made per call (CLS_MAESTRA,
' CLS_FileAttach) read the current value when they are made. CreateBook runs the creation steps in
' order: verify the template, save the book to get its Id, create its header and detail tables,
' then build help tables for any matching default book. VerifyBookStruct either refreshes an
' existing book found by name or falls through to CreateBook. CheckAndGetExternalBookData swaps a
' book for its copy in another project's database.
Imports LORVAVEX.EVRERA.BusinessLayer
Namespace eBOOK.BusinessLayer
Public Class CLS_Book
    ''' <summary>
    ''' Data-layer object behind most calls here; it is made once in the constructor and keeps its
    ''' own copy of the connection string, which the ConnectionString setter keeps in sync.
    ''' </summary>
    Private _BOOK As DataLayer.CLS_Conf_Bloq
    Private _connectionString As String
    Public Sub New()
        ' When the global configuration is Nothing, the connection string stays Nothing and the
        ' data-layer object is built with Nothing until a caller sets ConnectionString.
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then _connectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
        _BOOK = New DataLayer.CLS_Conf_Bloq(_connectionString)
    End Sub

    Public Property ConnectionString As String
        Get
            Return _connectionString
        End Get
        Set(value As String)
            _connectionString = value
            ' The shared data-layer object has to get the new value too, or calls routed through
            ' it would keep using the old connection.
            If _BOOK IsNot Nothing Then _BOOK.ConnectionString = _connectionString
        End Set
    End Property

    Public Function GetBook(BookId As Integer) As EntityObjects.CLS_BookInfo
        Return _BOOK.GetBook(BookId)
    End Function

    Public Function GetBook(BookName As String) As EntityObjects.CLS_BookInfo
        Return _BOOK.GetBook(BookName)
    End Function


    ''' <summary>
    ''' Id 0 means the book is new and is inserted; any other Id updates the stored row. The
    ''' caller's object gets the new Id.
    ''' </summary>
    Public Function Save(BookInfo As EntityObjects.CLS_BookInfo) As Integer
        ' Every failure, including a missing BookInfo, is rethrown as a plain Exception whose
        ' message is prefixed with the method name, so the original exception type is not kept.
        Try
            If BookInfo IsNot Nothing Then
                ' Only exactly 0 inserts: a negative Id goes to Update like any stored Id.
                If BookInfo.Id = 0 Then
                    BookInfo.Id = _BOOK.Insert(BookInfo)
                Else
                    _BOOK.Update(BookInfo)
                End If
                Return BookInfo.Id
            Else
                Throw New Exception("No files were fiven to be saved to Data Base")
            End If
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.Save method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
    End Function
    Public Function DeleteLogic(BookId As Integer) As Integer
        Return _BOOK.DeleteLogic(BookId)
    End Function

    ''' <summary>
    ''' Returns only the bare file name, with no directory, of the first attachment linked to the
    ''' book, or an empty string when there is none.
    ''' </summary>
    Public Function GetRelatedFileName(BookId As Integer) As String
        Try
            Dim dal As New DataLayer.CLS_FileAttach With {.ConnectionString = Me.ConnectionString()}
            Dim FileAttachInfo As New eBook.EntityObjects.CLS_FileAttachInfo
            Dim FileList As Generic.List(Of eBook.EntityObjects.CLS_FileAttachInfo)
            ' Attachments are matched on this fixed program key plus the book Id, so only files
            ' attached under "eBook_Book" are found.
            FileAttachInfo.ProgramSec = "eBook_Book"
            FileAttachInfo.IdSec = BookId
            FileList = dal.SimpleHelpFindBy(FileAttachInfo)
            If FileList IsNot Nothing AndAlso FileList.Count > 0 Then
                ' Only the first attachment in the list is used, even when the search returns
                ' several.
                Return System.IO.Path.GetFileName(FileList.Item(0).FileName)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.GetRelatedFileName method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
    End Function



    ''' <summary>
    ''' The flags are tested in a fixed order and each match overwrites the earlier label, so the
    ''' last true flag wins; for example a book with both IsExcelBook and IsForModule set gets
    ''' "Libro base de modulo". With no flag set the default label is returned, and on any exception
    ''' an empty string is returned instead of an error.
    ''' </summary>
    Public Function GetBookType(BookInfo As EntityObjects.CLS_BookInfo) As String
        Try
            Dim BookType As String = "Libro normal de Metadatos"
            With BookInfo
                If BookInfo.IsExcelBook Then
                    BookType = "Libro Excel"
                End If
                If .IsInternalBook Then
                    BookType = "Libro para actualizaciones de produccion"
                End If
                If .IsWorkSpace Then
                    BookType = "Libro para áreas de trabajo"
                End If
                If .IsVirtualBook Then
                    BookType = "Libro virtual"
                End If
                If .isMonthlyBook Then
                    BookType = "Libro de metadatos mensual"
                End If
                If .IsForModule Then
                    BookType = "Libro base de modulo"
                End If
            End With
            Return BookType
        Catch ex As Exception
            Console.WriteLine("Error in method GetBookType with error: " & ex.TargetSite.Name & " and message: " & ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Needs a saved book (Id &gt; 0), so Save must run first; CreateBook keeps this order. Returns
    ''' the result of the detail-table step, and throws when either step returns a negative value.
    ''' </summary>
    Public Function CreateNormalBookTables(BookInfo As EntityObjects.CLS_BookInfo) As Integer
        Try
            Dim retValue As Integer = 0
            If BookInfo IsNot Nothing Then
                Dim BookInfoNew As EntityObjects.CLS_BookInfo = BookInfo
                If BookInfoNew.Id > 0 Then
                    ' Table names fall back to a pattern built from the Id when none is stored;
                    ' for Id 42 they become BOOK_H_42 and BOOK_D_42.
                    Dim TabEnc As String = IIf(Not String.IsNullOrEmpty(BookInfoNew.HeaderTableName), BookInfoNew.HeaderTableName, String.Format("BOOK_H_{0}", BookInfoNew.Id))
                    Dim TabDet As String = IIf(Not String.IsNullOrEmpty(BookInfoNew.DetailTableName), BookInfoNew.DetailTableName, String.Format("BOOK_D_{0}", BookInfoNew.Id))
                    Dim mstDal As New DataLayer.CLS_MAESTRA With {.ConnectionString = _connectionString}
                    retValue = mstDal.CreateTabEnc(TabEnc, BookInfoNew.TemplateId)
                    ' The detail table is created only after the header table step has returned
                    ' zero or more.
                    If retValue >= 0 Then
                        retValue = mstDal.CreateTabDet(TabDet, BookInfoNew.TemplateId)
                        If retValue < 0 Then Throw New Exception("No se pudo crear la estructura para el documento, Tabla detalle")
                    Else
                        Throw New Exception("No se pudo crear la estructura de la tabla maestra para el documento")
                    End If
                Else
                    Throw New Exception("El libro no cuenta con un identificador valido, libro sin guardar")
                End If
            Else
                Throw New Exception("No hay un libro proporcionado para crear las tablas")
            End If
            Return retValue
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.CreateNormalBookTables method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
    End Function

    Public Function CreateBookTablesOnlyFixedFields(BookId As Integer) As Boolean
        Return (New DataLayer.CLS_MAESTRA() With {.ConnectionString = Me._connectionString}).CreateBookTablesOnlyFixedFields(BookId)
    End Function

    ''' <summary>
    ''' Static data-layer call: no connection string from this instance is passed.
    ''' </summary>
    Public Function GetLastAssignedDocumentNumber(BookId As Integer) As Integer
        Return DataLayer.CLS_Book.GetLastAssignedDocumentNumber(BookId)
    End Function

    Public Function GetLastAssignedDocumentNumber(BookName As String) As Integer
        Return DataLayer.CLS_Book.GetLastAssignedDocumentNumber(BookName)
    End Function


    Public Function ChkifBookExists(BookName As String) As Boolean
        Return (_BOOK.GetBookId(BookName) > 0)
    End Function

    ''' <summary>
    ''' Finds the book by a filter entity that sets only Id; returns an empty string when no row
    ''' comes back or the first row's Id is not positive.
    ''' </summary>
    Public Function GetBookName(BookId As Integer) As String
        Dim BookName As String = String.Empty
        Try
            Dim FltBook As New EntityObjects.CLS_BookInfo
            Dim BookList As Generic.List(Of EntityObjects.CLS_BookInfo)
            FltBook.Id = BookId
            BookList = _BOOK.SimpleHelp_FindBy(FltBook)
            If BookList IsNot Nothing AndAlso BookList.Count > 0 AndAlso BookList.Item(0).Id > 0 Then
                BookName = BookList.Item(0).Name
            End If
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.GetBookName method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
        Return BookName
    End Function

    ''' <summary>
    ''' Only the exact, case-sensitive value "IND" yields a collection; any other value returns
    ''' Nothing, not an empty collection. For "IND" the result holds nine fields, all with section
    ''' type "E".
    ''' </summary>
    Public Function GetFixedFields(Tiposec As String) As CLS_Template_Field_Collection
        Dim FixedFields As CLS_Template_Field_Collection = Nothing
        Try
            If Tiposec = "IND" Then
                FixedFields = New CLS_Template_Field_Collection
                Dim FixedFieldEntity As New CLS_Template_Fields
                FixedFieldEntity.Description = "Número del documento"
                FixedFieldEntity.FieldName = "NUM_DOC"
                FixedFieldEntity.FieldType = "Solo Números"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                ' A new entity is made before each field so that the collection items are separate
                ' objects and setting the next field does not overwrite the one already added.
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "Nombre del archivo del documento"
                FixedFieldEntity.FieldName = "NOMBRE_DEL_ARCHIVO"
                FixedFieldEntity.FieldType = "Texto de 50 Caracteres Maximo"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "No.Foliodel documento"
                FixedFieldEntity.FieldName = "NO_FOLIO"
                FixedFieldEntity.FieldType = "Texto de 50 Caracteres Maximo"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "Días de Resguardo del Documento"
                FixedFieldEntity.FieldName = "DIAS_RESGUARDO"
                FixedFieldEntity.FieldType = "Solo Números"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "Días de Trámite del Documento"
                FixedFieldEntity.FieldName = "DIAS_TRAMITE"
                FixedFieldEntity.FieldType = "Solo Números"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "Fecha del documento"
                FixedFieldEntity.FieldName = "FECHA_DEL_DOCUMENTO"
                FixedFieldEntity.FieldType = "Texto de 50 Caracteres Maximo"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "Nombre de la entidad ó dependencia"
                FixedFieldEntity.FieldName = "DEPENDENCIA_EMISORA_RECEPTORA"
                FixedFieldEntity.FieldType = "Texto de 50 Caracteres Maximo"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "Usuario que ingreso el documento al sistema"
                FixedFieldEntity.FieldName = "USUARIO"
                FixedFieldEntity.FieldType = "Texto de 50 Caracteres Maximo"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
                FixedFieldEntity = New CLS_Template_Fields
                FixedFieldEntity.Description = "Campo fijo del documento"
                FixedFieldEntity.FieldName = "CAMPO_FIJO"
                FixedFieldEntity.FieldType = "Texto de 50 Caracteres Maximo"
                FixedFieldEntity.SectionType = "E"c
                FixedFields.Add(FixedFieldEntity)
            End If
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.GetFixedFields method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
        Return FixedFields
    End Function

    Public Function SimpleHelp_FindBy(Book As EntityObjects.CLS_BookInfo) As Generic.List(Of EntityObjects.CLS_BookInfo)
        Return _BOOK.SimpleHelp_FindBy(Book)
    End Function

    Public Function FindBy(Book As EntityObjects.CLS_BookInfo) As Generic.List(Of EntityObjects.CLS_BookInfo)
        Return _BOOK.FindBy(Book)
    End Function

    ''' <summary>
    ''' Looks the book up by the name of one of its tables through CLS_MAESTRA, unlike GetId, which
    ''' looks it up by book name.
    ''' </summary>
    Public Function GetBookId(TableName As String) As Integer
        Return (New DataLayer.CLS_MAESTRA With {.ConnectionString = Me._connectionString}).GetBookIdbyTableName(TableName)
    End Function


    Public Function GetId(BookName As String) As Integer
        Return _BOOK.GetBookId(BookName)
    End Function

    Function GetBookSimpleReport() As Data.DataTable
        Return _BOOK.GetBookSimpleReport()
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        ' Passes an empty string through to the data layer, which decides what that means.
        Return _BOOK.GetSimpleHelpTable(String.Empty)
    End Function

    Public Function GetSimpleHelpTable(ByVal ConnectionString As String) As DataTable
        Return _BOOK.GetSimpleHelpTable(ConnectionString)
    End Function
    Function GetSimpleHelpTable(TemplateId As Integer) As DataTable
        Return _BOOK.GetSimpleHelpTable(TemplateId)
    End Function

    ''' <summary>
    ''' Returns the Id of an existing book with the same name, or of a newly created one;
    ''' BookCreated tells the caller which path ran. A missing book or template, or a template with
    ''' no fields, throws.
    ''' </summary>
    Public Function VerifyBookStruct(Book As EntityObjects.CLS_BookInfo, Template As CLS_Template, ByRef BookCreated As Boolean) As Integer
        Try
            BookCreated = False
            If Book IsNot Nothing AndAlso Book.Name.Trim <> String.Empty AndAlso Template IsNot Nothing AndAlso Template.Fields IsNot Nothing AndAlso Template.Fields.Count > 0 Then
                Dim BookId As Integer = _BOOK.GetBookId(Book.Name)
                If BookId > 0 Then
                    Dim BookUpd As New EntityObjects.CLS_BookInfo
                    BookCreated = False
                    ' The stored book is reloaded and only the module name and the mandatory
                    ' process and parameters are copied from the incoming book; its other fields
                    ' keep their stored values.
                    BookUpd = _BOOK.GetBook(BookId)
                    With BookUpd
                        .ModuleName = Book.ModuleName
                        .MandatoryProcess = Book.MandatoryProcess
                        .MandatoryParameters = Book.MandatoryParameters
                    End With
                    Try
                        ' Saved through a separate instance with the same connection string; any
                        ' exception from this save is discarded, so verification goes on and the
                        ' existing Id is still returned.
                        Dim BookBl As New CLS_Book With {.ConnectionString = _connectionString}
                        BookBl.Save(BookUpd)
                    Catch
                    End Try
                    ' The template is verified, with the extra True flag, only when the stored
                    ' book already points at a template.
                    If BookUpd.TemplateId > 0 Then
                        Dim FieldNotCreated As Boolean
                        'Verify the template of the book.
                        Template.VerifyTemplateStruct(_connectionString, FieldNotCreated, True)
                    End If
                    Return BookId
                Else
                    BookCreated = True
                    ' The new book goes through CreateBook, so it is saved, its tables are created
                    ' and its default helps are checked.
                    Return CreateBook(New CLS_BookStructure("BookCreationFromImportBook", Book, String.Empty, Template))
                End If
            Else
                Throw New Exception("No book was given to process")
            End If
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.VerifyBookStruct method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
    End Function
    Public Function VerifyBookStruct(BookStruct As CLS_BookStructure, ByRef BookCreated As Boolean) As Integer
        Return VerifyBookStruct(BookStruct.Book, BookStruct.Template, BookCreated)
    End Function
    ''' <summary>
    ''' The steps must run in this order: the template Id is set on the book before saving, and the
    ''' book needs the Id from Save before CreateNormalBookTables will accept it.
    ''' </summary>
    Public Function CreateBook(BookStruct As CLS_BookStructure) As Integer
        Try
            If BookStruct IsNot Nothing AndAlso BookStruct.Book.Name IsNot Nothing AndAlso BookStruct.Book.Name.Trim() <> String.Empty Then
                Dim NewBook As EntityObjects.CLS_BookInfo
                Dim FieldNotCreated As Boolean
                Dim TemplateId As Integer = BookStruct.Template.VerifyTemplateStruct(_connectionString, FieldNotCreated)
                With BookStruct.Book
                    ' NewBook is the same object as BookStruct.Book, so the TemplateId set here
                    ' and the Id set by Save are both seen by the caller.
                    NewBook = BookStruct.Book
                    NewBook.TemplateId = TemplateId
                    ' Save returns an Integer that is stored here as a String and turned back into
                    ' an Integer on return.
                    Dim BookId As String = Save(BookStruct.Book)
                    CreateNormalBookTables(BookStruct.Book)
                    VerifyDefaultBookHelps(NewBook.Name)
                    Return BookId
                End With
            Else
                Throw New Exception("No Book Was given to be created")
            End If
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.CreateBook method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
    End Function


    ''' <summary>
    ''' Every matching default book gets its help tables, not only the first one.
    ''' </summary>
    Public Sub VerifyDefaultBookHelps(BookName As String)
        Try
            ' Only public types of this assembly are scanned, and only those whose direct base
            ' type is CLS_BaseDefaultBook are used; deeper subclasses are skipped.
            Dim _types As System.Type() = Reflection.Assembly.GetExecutingAssembly.GetExportedTypes()
            If _types IsNot Nothing Then
                If _types.Length > 0 Then
                    For Each _type As System.Type In _types
                        If GetType(BusinessLayer.DefaultBooks.CLS_BaseDefaultBook).Equals(_type.BaseType) Then
                            ' Each candidate is made through its parameterless constructor and
                            ' called late-bound through Object, so Book.Name and CreateHelpTables
                            ' are resolved at run time.
                            Dim DflBook As Object = Reflection.Assembly.GetExecutingAssembly.CreateInstance(_type.FullName)
                            ' The names are compared without regard to case, and the argument is
                            ' trimmed, so " invoices " matches a default book named "INVOICES".
                            If DflBook.Book.Name.ToUpper() = BookName.Trim.ToUpper() Then
                                DflBook.CreateHelpTables()
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Dim msgError As String = String.Format("Error in BOOK.VerifyDefaultBookHelps method, the program has thrown an: {0}", ex.Message)
            Console.WriteLine(msgError)
            Throw New Exception(msgError)
        End Try
    End Sub
    Public Function DocumentExistsInBook(BookId As Integer, DocumentId As Integer) As Boolean
        Return DataLayer.CLS_Book.DocumentExistsInBook(BookId, DocumentId)
    End Function

    Public Function GetNumDocFromFilter(BookId As Integer, FilterString As String) As Integer
        Return _BOOK.GetNumDocFromFilter(BookId, FilterString)
    End Function

    ''' <summary>
    ''' Only books with a non-zero projectId are touched. For those, both ByRef arguments are
    ''' replaced: OriginalConnectionString receives the project's connection and BookInfo becomes
    ''' the book loaded from that database; the result is True only on this path.
    ''' </summary>
    Public Function CheckAndGetExternalBookData(ByRef BookInfo As eBOOK.EntityObjects.CLS_BookInfo, ByRef OriginalConnectionString As String) As Boolean
        Dim Result As Boolean = False
        Try
            Dim ExternalBookName As String
            If BookInfo IsNot Nothing Then
                If BookInfo.projectId <> 0 Then
                    Dim projBl As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    Dim ProjectInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = CoreFoundation.Corp.BusinessLayer.CLS_Projects_BAL.GetProject(BookInfo.projectId)
                    ' The connection-strings object is read late-bound, so MinetraCorpConnection
                    ' is resolved at run time.
                    Dim connStrObject As Object = projBl.GetConnectionStringsObject(ProjectInfo)
                    OriginalConnectionString = connStrObject.MinetraCorpConnection
                    Dim objBook = New CLS_Book With {.ConnectionString = OriginalConnectionString}
                    ' The part after the first dot names the book in the other database:
                    ' "PROJ.Invoices" gives "Invoices" and "A.B.C" gives "B.C". A name with no dot
                    ' has no second part, so the index fails and the wrapped exception is thrown.
                    ExternalBookName = BookInfo.Name.Split(".", 2, StringSplitOptions.RemoveEmptyEntries)(1)
                    BookInfo = objBook.GetBook(ExternalBookName)
                    Result = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error in Book_CLS.CheckAndGetExternalBookData: {0}", ex.Message))
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Same as the overload above, but the project is looked up with the given connection instead
    ''' of the default one.
    ''' </summary>
    Public Function CheckAndGetExternalBookData(ByRef BookInfo As eBOOK.EntityObjects.CLS_BookInfo, ByRef OriginalConnectionString As String, MinetraCorpConnection As String) As Boolean
        Dim Result As Boolean = False
        Try
            Dim ExternalBookName As String
            If BookInfo IsNot Nothing Then
                If BookInfo.projectId <> 0 Then
                    Dim projBl As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    Dim ProjectInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = CoreFoundation.Corp.BusinessLayer.CLS_Projects_BAL.GetProject(BookInfo.projectId, MinetraCorpConnection)
                    Dim connStrObject As Object = projBl.GetConnectionStringsObject(ProjectInfo)
                    OriginalConnectionString = connStrObject.MinetraCorpConnection
                    Dim objBook = New CLS_Book With {.ConnectionString = OriginalConnectionString}
                    ExternalBookName = BookInfo.Name.Split(".", 2, StringSplitOptions.RemoveEmptyEntries)(1)
                    BookInfo = objBook.GetBook(ExternalBookName)
                    Result = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error in Book_CLS.CheckAndGetExternalBookData: {0}", ex.Message))
        End Try
        Return Result
    End Function
End Class
End Namespace
