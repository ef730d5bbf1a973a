' Builds and saves virtual book definitions by wrapping a data-layer object of the same name, and
' offers shared helpers that refresh a virtual book and inspect MS Access files. Constructing with
' an id loads that data object into BookData and checks it. Save then rebuilds the key-column and
' field-configuration records from this object's properties. The parameterless constructor leaves
' BookData empty until Save or GetSimpleHelpTable creates a blank one. UpdateVirtualBook loads a
' book through the id constructor and chooses a database or file refresh path from its first key
' column.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace eBook.BusinessLayer
Public Class CLS_BookVirtual
    ''' <summary>
    ''' Shared by RetriveBookInfo, Save and GetSimpleHelpTable. It is Nothing after the
    ''' parameterless constructor until one of the latter two fills it.
    ''' </summary>
    Private BookData As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual
    Private mFieldConfigurations As List(Of CLS_VirtualBookField)
    Public Property BookId As Integer
    Public Property BookName As String = String.Empty
    Public Property Server As String = String.Empty
    Public Property UserName As String = String.Empty
    Public Property Password As String = String.Empty
    Public Property Database As String = String.Empty
    Public Property TableSchema As String = String.Empty
    Public Property TableName As String = String.Empty
    Public Property IsFileBased As Boolean
    Public Property FileName As String = String.Empty
    Public Property WorkSheetName As String = String.Empty
    ''' <summary>
    ''' The getter never returns Nothing: even after the setter is given Nothing, the next read
    ''' creates an empty list, so Save can loop over it without a null check.
    ''' </summary>
    Public Property FieldConfigurations As List(Of CLS_VirtualBookField)
        Get
            If mFieldConfigurations Is Nothing Then mFieldConfigurations = New List(Of CLS_VirtualBookField)
            Return mFieldConfigurations
        End Get
        Set(ByVal value As List(Of CLS_VirtualBookField))
            mFieldConfigurations = value
        End Set
    End Property

    Sub New()

    End Sub
    ''' <summary>
    ''' Loads the book at once, so a missing book or one with no key columns makes construction
    ''' throw.
    ''' </summary>
    Sub New(ByVal BookId As Integer)
        Call RetriveBookInfo(BookId)
    End Sub

    Private Sub RetriveBookInfo(ByVal id As Integer)
        Try
            BookData = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual(id)
            ' A book counts as valid only with a positive Id and at least one key column. The
            ' exception thrown here is caught just below and rethrown with its message formatted
            ' into the outer error text.
            If Not (BookData.Book.Id > 0 AndAlso BookData.KeyCols.Length > 0) Then
                Throw New Exception(lp.RetriveBookInfoErrMes)
            End If
        Catch ex As Exception
            Dim lcErrStr As String = String.Format(lp.RetriveBookInfoErr, ex.Message)
            Console.WriteLine(lcErrStr)
            Throw New Exception(lcErrStr)
        End Try

    End Sub

    Public Function Save() As Integer
        Try
            'Save book information
            If BookData Is Nothing Then BookData = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual

            Dim tmpBook As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual = BookData
            ' A blank Book is created only when none was loaded, so a loaded book keeps its stored
            ' name and BookName is not applied to it.
            If tmpBook.Book Is Nothing Then
                tmpBook.Book = New EntityObjects.CLS_BookInfo
                tmpBook.Book.Name = Me.BookName
            End If
            ' Both collections are reset on every call, so repeated saves rebuild them from the
            ' current properties instead of appending to earlier results.
            tmpBook.KeyCols = New CLS_Conf_TransfVirtual() {}
            tmpBook.FieldConfigurations = New List(Of CLS_FileVirtualConf)
            Dim i As Integer
            For i = 0 To Me.FieldConfigurations.Count - 1
                ' Only these four column types produce records. A field of any other type is
                ' skipped entirely and gets neither a key-column entry nor a field configuration.
                Select Case Me.FieldConfigurations(i).ColumnType
                    Case CLS_Template_Fields.eFieldTypes.Clave, CLS_Template_Fields.eFieldTypes.Fecha, CLS_Template_Fields.eFieldTypes.Numero, CLS_Template_Fields.eFieldTypes.Texto
                        'parametrized ExcelWorksheet ScanToImport process
                        If Me.FieldConfigurations(i).IsKeyColumn Then
                            ' Grows the array by one element. The new upper bound equals the old
                            ' length, so length 0 becomes 1, 1 becomes 2, and so on. With five
                            ' fields of which two are key columns, KeyCols ends with length 2 and
                            ' FieldConfigurations with 5.
                            ReDim Preserve tmpBook.KeyCols(0 To tmpBook.KeyCols.Length)
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1) = New CLS_Conf_TransfVirtual
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).FileName = Me.FileName
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UCve_bloq = Me.BookId
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UDatabase = Me.Database
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UKeyCol = Me.FieldConfigurations(i).ColumnName
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UPassword = Me.Password
                            ' UseFile is set only for file-based books and otherwise keeps the
                            ' value a new CLS_Conf_TransfVirtual starts with. UpdateVirtualBook
                            ' later treats any value other than 1 as the database path.
                            If Me.IsFileBased Then
                                tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UseFile = 1
                            End If
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UServidor = Me.Server
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UTable = Me.TableName
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UTableSchema = Me.TableSchema
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).UUsuario = Me.UserName
                            tmpBook.KeyCols(tmpBook.KeyCols.Length - 1).WorkSheet = Me.WorkSheetName
                        End If
                        ' Every field of the four accepted types gets one configuration record,
                        ' whether or not it is a key column.
                        Dim tmpFConf As New CLS_FileVirtualConf
                        tmpFConf.Cve_Bloq = Me.BookId
                        tmpFConf.Des_Bloq = Me.BookName
                        tmpFConf.Hoja_Trabajo = Me.WorkSheetName
                        tmpFConf.Id_Doc = Me.FieldConfigurations(i).TemplateId
                        If Me.FieldConfigurations(i).IncludeColumn Then
                            tmpFConf.Inc_Col = lp.LiteralConfirmation
                        Else
                            tmpFConf.Inc_Col = lp.LiteralDeny
                        End If
                        If Me.FieldConfigurations(i).IsKeyColumn Then
                            tmpFConf.Key_Col = lp.LiteralConfirmation
                        Else
                            tmpFConf.Key_Col = lp.LiteralDeny
                        End If
                        tmpFConf.Nom_Col = Me.FieldConfigurations(i).ColumnName
                        tmpFConf.Org_Col = Me.FieldConfigurations(i).OriginalColumn
                        Select Case Me.FieldConfigurations(i).ColumnType
                            Case CLS_Template_Fields.eFieldTypes.Clave : tmpFConf.Tip_Col = lp.LiteralTypeKey
                            Case CLS_Template_Fields.eFieldTypes.Fecha : tmpFConf.Tip_Col = lp.LiteralTypeDate
                            Case CLS_Template_Fields.eFieldTypes.Numero : tmpFConf.Tip_Col = lp.LiteralDeny
                            Case CLS_Template_Fields.eFieldTypes.Texto : tmpFConf.Tip_Col = lp.LiteralTypeString
                        End Select
                        tmpFConf.Ult_Archivo = Me.FieldConfigurations(i).LastFileName
                        tmpFConf.Ult_Import = Me.FieldConfigurations(i).LastImportDate
                        tmpBook.FieldConfigurations.Add(tmpFConf)
                End Select
            Next

            ' Only a new book (Id 0) is persisted, and its creation result is returned. For an
            ' existing book no Return runs, so the function yields Integer's default 0 and the
            ' rebuilt lists are not written here.
            If tmpBook.Book.Id = 0 Then
                Return tmpBook.CreateVirtualBook
            Else
                tmpBook = Nothing
            End If
        Catch ex As Exception
            ' Any failure, including one from CreateVirtualBook, is rethrown as a plain Exception
            ' whose message carries the original text.
            Dim lcErrStr As String = lp.SavePluginInfoErr + ex.Message
            Console.WriteLine(lcErrStr)
            Throw New Exception(lcErrStr)
        End Try
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        ' Creates a blank data object when none exists, so the help table can be read without
        ' loading a book first.
        If BookData Is Nothing Then BookData = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual
        Return BookData.GetSimpleHelpTable
    End Function

    Public Shared Function UpdateVirtualBook(ByVal BookId As Integer) As Integer
        Try
            ' Reads BookData from a temporary instance, which is allowed because it is the same
            ' class. The id constructor has already thrown if the book lacks a positive Id or key
            ' columns.
            Dim TmpBook As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual = (New BusinessLayer.CLS_BookVirtual(BookId)).BookData
            If TmpBook.Book.IsVirtualBook Then
                If TmpBook.KeyCols.Length > 0 Then
                    ' Only the first key column decides the path. A database-backed book needs a
                    ' stored procedure generated first, and a negative result from that step is
                    ' treated as failure.
                    If TmpBook.KeyCols(0).UseFile <> 1 Then
                        If TmpBook.GenerateStoredProcedure >= 0 Then
                            ' The refresh uses the book's current folio and the stored procedure
                            ' name held on the first key column.
                            Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual.UpdateBookVirtual(BookId, TmpBook.Book.ActualFolio, TmpBook.KeyCols(0).UStoredProcedure)
                        Else
                            Throw New Exception(lp.CantGenerateStoredProcedure)
                        End If
                    Else
                        ' File-based books pass all key columns and the column configuration
                        ' instead of a stored procedure.
                        Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BookVirtual.UpdateFileVirtualBook(BookId, TmpBook.Book.ActualFolio, TmpBook.KeyCols, TmpBook.ColConf)
                    End If
                Else
                    Throw New Exception(lp.KeyColumnsNotFound)
                End If
            Else
                Throw New Exception(lp.BookNotVirtual)
            End If
        Catch ex As Exception
            ' The wrapped message adds the name of the method where the inner exception was
            ' raised.
            Throw New Exception(lp.CantUpdateVirtualBook + ex.TargetSite.Name + " : " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Check if given MSACCESS File allow a normal connection
    ''' </summary>
    ''' <param name="Password">MSACCESS File Password for connection</param>
    Public Shared Function TestMSAccessConnection(ByVal MdbFile As String, ByVal Password As String) As Boolean
        Try
            ' The path must be non-blank and point to an existing file before the connection test
            ' runs. Otherwise the exception thrown is caught below and rethrown with the catalog
            ' error prefix.
            If Not MdbFile Is Nothing AndAlso MdbFile.Trim <> String.Empty _
                AndAlso IO.File.Exists(MdbFile) Then
                Return DataAccess.MSAccess.TestConnection(MdbFile, Password)
            Else
                Throw New Exception(lp.CatalogSubNoMDB)
            End If
        Catch ex As Exception
            Dim lcErrStr As String = lp.ErrCatalogSub + ex.Message
            Console.WriteLine(lcErrStr)
            Throw New Exception(lcErrStr)
        End Try
    End Function

    ''' <summary>
    ''' Get a table catalog from MsAccess File
    ''' </summary>
    ''' <param name="MdbFile">Complete bd__j.mdb file path</param>
    ''' <param name="Password">if database is protected by a password it is required</param>
    Public Shared Function GetMSAccessTableCatalog(ByVal MdbFile As String, ByVal Password As String) As List(Of String)
        Try
            ' The same path checks apply here: a missing or blank path never reaches the catalog
            ' query.
            If Not MdbFile Is Nothing AndAlso MdbFile.Trim <> String.Empty _
                AndAlso IO.File.Exists(MdbFile) Then
                Return DataAccess.MSAccess.GetTableCatalog(MdbFile, Password)
            Else
                Throw New Exception(lp.CatalogSubNoMDB)
            End If
        Catch ex As Exception
            Dim lcErrStr As String = lp.DocTemplateErrTC + ex.Message
            Console.WriteLine(lcErrStr)
            Throw New Exception(lcErrStr)
        End Try
    End Function

    ''' <summary>
    ''' Get up to the first 100 rows from MsAccess given table
    ''' </summary>
    ''' <param name="MdbFile">Complete bd__j.mdb file path</param>
    ''' <param name="Password">if database is protected by a password it is required</param>
    ''' <param name="TableName">Table name from which we need a preview datatable</param>
    Public Shared Function GetMsAccessTop100PreviewDatatable(ByVal MdbFile As String, ByVal Password As String, _
                                                      ByVal TableName As String, ByRef ProgressMaximum As Integer, ByRef ProgressValue As Integer) As DataTable
        Dim lcReturn As DataTable = Nothing
        Try
            ' Unlike the two helpers above, this one does not check that the file exists. It
            ' requires non-blank file and table names and passes the ByRef progress values through
            ' so the callee can update them for the caller.
            If Not MdbFile Is Nothing AndAlso MdbFile.Trim <> String.Empty _
                AndAlso Not TableName Is Nothing AndAlso TableName.Trim <> String.Empty Then
                lcReturn = DataAccess.MSAccess.GetTop100DataTable(MdbFile, Password, TableName, ProgressMaximum, ProgressValue)
            Else
                Throw New Exception(lp.Top100TableNameNull)
            End If
        Catch ex As Exception
            Dim lcErrStr As String = lp.ErrOutPreviewDoc + ex.Message
            Console.WriteLine(lcErrStr)
            Throw New Exception(lcErrStr)
        End Try
        ' Reached only when no exception occurred, so the table comes straight from
        ' GetTop100DataTable.
        Return lcReturn
    End Function
End Class
End Namespace
