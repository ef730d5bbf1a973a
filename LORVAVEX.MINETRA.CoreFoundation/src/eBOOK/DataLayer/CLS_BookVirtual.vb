Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess

Namespace eBOOK.DataLayer
''' <summary>
''' A virtual book: a book of the registry (CONF_BLOQ, IsVirtualBook) whose header table is filled from a
''' table outside it, with its key columns and source (CONF_TRANSFVIRTUAL) and its columns' settings
''' (FILEVIRTUALCONF). A refresh updates the book's rows whose key columns match a source row and adds
''' the others, numbered (Numbered) from the book's ActualFolio on, which then moves past them.
''' </summary>
Public Class CLS_BookVirtual
    Inherits CLS_BaseDataObject

#Region "Variables"
    Private Shared ReadOnly KeyColumns As String() = {"UCve_bloq", "UKeyCol", "UServidor", "UDatabase", "UTableSchema", "UTable", "UUsuario",
        "UPassword", "UStoredProcedure", "UseFile", "FileName", "WorkSheet"}
    Private Shared ReadOnly FieldColumns As String() = {"Cve_Bloq", "Des_Bloq", "Hoja_Trabajo", "Id_Doc", "Inc_Col", "Key_Col", "Nom_Col", "Org_Col",
        "Tip_Col", "Ult_Archivo", "Ult_Import"}
#End Region

#Region "Propiedades"
    Public Property Book As CLS_BookInfo
    Public KeyCols As CLS_Conf_TransfVirtual() = {}
    Public Property FieldConfigurations As New List(Of CLS_FileVirtualConf)

    ''' <summary>
    ''' The columns' settings, as FieldConfigurations.
    ''' </summary>
    Public ReadOnly Property ColConf As List(Of CLS_FileVirtualConf)
        Get
            Return FieldConfigurations
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the book with its key columns and columns' settings; Book is Nothing when there is no such book.
    ''' </summary>
    Public Sub New(ByVal BookId As Integer)
        Book = New CLS_Conf_Bloq(ConnectionString).GetBook(BookId)
        KeyCols = Load(Of CLS_Conf_TransfVirtual)("SELECT * FROM CONF_TRANSFVIRTUAL WHERE UCve_bloq = @Id ORDER BY Id", BookId, KeyColumns).ToArray()
        FieldConfigurations = Load(Of CLS_FileVirtualConf)("SELECT * FROM FILEVIRTUALCONF WHERE Cve_Bloq = @Id ORDER BY Id", BookId, FieldColumns)
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Registers the book as virtual, makes its tables with a column for each key or imported column,
    ''' and stores its key columns and columns' settings; returns the book's Id.
    ''' </summary>
    Public Function CreateVirtualBook() As Integer
        Book.IsVirtualBook = True
        If Book.TemplateId = 0 AndAlso FieldConfigurations.Count > 0 Then Book.TemplateId = FieldConfigurations(0).Id_Doc
        Book.Id = New CLS_Conf_Bloq(ConnectionString).Insert(Book)
        Dim Tables As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
        Dim Header As String = CLS_MAESTRA.HeaderTableName(Book)
        If Tables.CreateTabEnc(Header, Book.TemplateId) < 0 OrElse Tables.CreateTabDet(CLS_MAESTRA.DetailTableName(Book), Book.TemplateId) < 0 Then
            Throw New Exception("No se pudieron crear las tablas del libro virtual " & Book.Name)
        End If
        For Each Field As CLS_FileVirtualConf In FieldConfigurations
            Field.Cve_Bloq = Book.Id
            If Field.Inc_Col = lp.LiteralConfirmation OrElse Field.Key_Col = lp.LiteralConfirmation Then
                ExecuteNonQuery(String.Format("ALTER TABLE [{0}] ADD [{1}] {2}", Header, Field.Nom_Col,
                                              If(Field.Tip_Col = lp.LiteralTypeDate, "DATETIME", If(Field.Tip_Col = lp.LiteralDeny, "FLOAT", "NVARCHAR(255)"))), Nothing, Nothing)
            End If
            Field.Id = InsertRow("FILEVIRTUALCONF", FieldColumns, Values(Field, FieldColumns))
        Next
        For Each Key As CLS_Conf_TransfVirtual In KeyCols
            Key.UCve_bloq = Book.Id
            Key.Id = InsertRow("CONF_TRANSFVIRTUAL", KeyColumns, Values(Key, KeyColumns))
        Next
        Return Book.Id
    End Function

    ''' <summary>
    ''' Writes the procedure SP_VIRTUALBOOK_{Id}(@Folio) that refreshes the book from the source table of
    ''' the first key column ([UDatabase].[UTableSchema].[UTable], read on the book's server) and names it
    ''' in the key columns; 0 when written, -1 when not.
    ''' </summary>
    Public Function GenerateStoredProcedure() As Integer
        Try
            Dim Source As CLS_Conf_TransfVirtual = KeyCols(0)
            Dim Name As String = "SP_VIRTUALBOOK_" & Book.Id
            Dim Header As String = CLS_MAESTRA.HeaderTableName(Book)
            Dim Table As String = "[" & Source.UTable & "]"
            If Not String.IsNullOrEmpty(Source.UTableSchema) OrElse Not String.IsNullOrEmpty(Source.UDatabase) Then Table = If(String.IsNullOrEmpty(Source.UTableSchema), String.Empty, "[" & Source.UTableSchema & "]") & "." & Table
            If Not String.IsNullOrEmpty(Source.UDatabase) Then Table = "[" & Source.UDatabase & "]." & Table
            Dim Keys As New List(Of CLS_FileVirtualConf)
            Dim Columns As List(Of CLS_FileVirtualConf) = SourceColumns(KeyCols, FieldConfigurations, Keys)
            Dim Imported As List(Of CLS_FileVirtualConf) = Columns.Skip(Keys.Count).ToList()
            Dim Match As String = String.Join(" AND ", Keys.Select(Function(Field) String.Format("b.[{0}] = s.[{1}]", Field.Nom_Col, Field.Org_Col)))
            Dim Sql As New Text.StringBuilder
            Sql.AppendLine("CREATE PROCEDURE " & Name & " @Folio INT, @IdBook INT AS")
            Sql.AppendFormat("UPDATE [{0}] SET {1}[UpdateOn] = GETDATE() FROM {2} s WHERE {3}", Header,
                             String.Concat(Imported.Select(Function(Field) String.Format("[{0}] = s.[{1}], ", Field.Nom_Col, Field.Org_Col))), Table, Match.Replace("b.[", "[" & Header & "].[")).AppendLine()
            Sql.AppendFormat("INSERT INTO [{0}] ([RowId], [IdBook], [EntryOn], [Erased], [Valid], [Numbered], [{1}]) ", Header, String.Join("], [", Columns.Select(Function(Field) Field.Nom_Col)))
            Sql.AppendFormat("SELECT NEWID(), @IdBook, GETDATE(), 0, 1, @Folio - 1 + ROW_NUMBER() OVER (ORDER BY {0}), {1} FROM {2} s WHERE NOT EXISTS (SELECT 1 FROM [{3}] b WHERE {4})",
                             String.Join(", ", Keys.Select(Function(Field) "s.[" & Field.Org_Col & "]")), String.Join(", ", Columns.Select(Function(Field) "s.[" & Field.Org_Col & "]")),
                             Table, Header, Match)
            If CInt(ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.ROUTINES WHERE UPPER(ROUTINE_NAME) = UPPER(@Name)", {"@Name"}, {Name})) > 0 Then
                ExecuteNonQuery("DROP PROCEDURE " & Name, Nothing, Nothing)
            End If
            ExecuteNonQuery(Sql.ToString(), Nothing, Nothing)
            ExecuteNonQuery("UPDATE CONF_TRANSFVIRTUAL SET UStoredProcedure = @Name WHERE UCve_bloq = @Id", {"@Name", "@Id"}, {Name, Book.Id})
            For Each Key As CLS_Conf_TransfVirtual In KeyCols
                Key.UStoredProcedure = Name
            Next
            Return 0
        Catch ex As Exception
            Console.WriteLine(String.Format("No se pudo generar el procedimiento del libro virtual: {0}", ex.Message))
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The virtual books of the registry (Id, Name, Description).
    ''' </summary>
    Public Function GetSimpleHelpTable() As DataTable
        Return ExecuteDatatable("SELECT Id, Name, Description FROM CONF_BLOQ WHERE IsVirtualBook = 1 AND Status = @Status ORDER BY Name", {"@Status"}, {CInt(CLS_BookInfo.eStatus.Active)})
    End Function

    ''' <summary>
    ''' Refreshes the book through its procedure; returns the number of rows added.
    ''' </summary>
    Public Shared Function UpdateBookVirtual(ByVal BookId As Integer, ByVal Folio As Integer, ByVal StoredProcedure As String) As Integer
        Dim Data As New CLS_BookVirtual
        Using Connection As New SqlConnection(Data.ConnectionString)
            Connection.Open()
            Using Command As New SqlCommand(StoredProcedure, Connection) With {.CommandType = CommandType.StoredProcedure, .CommandTimeout = 480}
                Command.Parameters.AddWithValue("@Folio", Folio)
                Command.Parameters.AddWithValue("@IdBook", BookId)
                Command.ExecuteNonQuery()
            End Using
        End Using
        Return Data.Numbered(BookId, Folio)
    End Function

    ''' <summary>
    ''' Refreshes the book from the table WorkSheet of the MS Access file of its first key column;
    ''' returns the number of rows added.
    ''' </summary>
    Public Shared Function UpdateFileVirtualBook(ByVal BookId As Integer, ByVal Folio As Integer, ByVal KeyCols As CLS_Conf_TransfVirtual(), ByVal ColConf As List(Of CLS_FileVirtualConf)) As Integer
        Dim Data As New CLS_BookVirtual
        Dim Header As String = CLS_MAESTRA.HeaderTableName(New CLS_Conf_Bloq(Data.ConnectionString).GetBook(BookId))
        Dim Keys As New List(Of CLS_FileVirtualConf)
        Dim Columns As List(Of CLS_FileVirtualConf) = SourceColumns(KeyCols, ColConf, Keys)
        Dim Match As String = String.Join(" AND ", Keys.Select(Function(Field, i) String.Format("[{0}] = @K{1}", Field.Nom_Col, i)))
        Dim Names As String() = Columns.Select(Function(Field, i) "@C" & i).Concat(Keys.Select(Function(Field, i) "@K" & i)).Concat({"@IdBook", "@Numbered"}).ToArray()
        Dim Numbering As Integer = Folio
        For Each Row As DataRow In MSAccess.GetDataTable(KeyCols(0).FileName, KeyCols(0).UPassword, KeyCols(0).WorkSheet).Rows
            Dim Values As Object() = Columns.Select(Function(Field) Row(Field.Org_Col)).Concat(Keys.Select(Function(Field) Row(Field.Org_Col))).Concat(New Object() {BookId, Numbering}).ToArray()
            If Data.ExecuteNonQuery(String.Format("UPDATE [{0}] SET {1}, [UpdateOn] = GETDATE() WHERE {2}", Header,
                                                  String.Join(", ", Columns.Select(Function(Field, i) String.Format("[{0}] = @C{1}", Field.Nom_Col, i))), Match), Names, Values) = 0 Then
                Data.ExecuteNonQuery(String.Format("INSERT INTO [{0}] ([RowId], [IdBook], [EntryOn], [Erased], [Valid], [Numbered], [{1}]) VALUES (NEWID(), @IdBook, GETDATE(), 0, 1, @Numbered, {2})",
                                                   Header, String.Join("], [", Columns.Select(Function(Field) Field.Nom_Col)), String.Join(", ", Names.Take(Columns.Count))), Names, Values)
                Numbering += 1
            End If
        Next
        Data.ExecuteNonQuery("UPDATE FILEVIRTUALCONF SET Ult_Archivo = @File, Ult_Import = GETDATE() WHERE Cve_Bloq = @Id", {"@File", "@Id"}, {KeyCols(0).FileName, BookId})
        Return Data.Numbered(BookId, Folio)
    End Function
#End Region

#Region "Métodos privados"
    ''' <summary>
    ''' The rows numbered from Folio on; the book's ActualFolio moves past them.
    ''' </summary>
    Private Function Numbered(ByVal BookId As Integer, ByVal Folio As Integer) As Integer
        Dim Header As String = CLS_MAESTRA.HeaderTableName(New CLS_Conf_Bloq(ConnectionString).GetBook(BookId))
        Dim Added As Integer = CInt(ExecuteScalar(String.Format("SELECT COUNT(*) FROM [{0}] WHERE Numbered >= @Folio", Header), {"@Folio"}, {Folio}))
        ExecuteNonQuery("UPDATE CONF_BLOQ SET ActualFolio = @Folio WHERE Id = @Id", {"@Folio", "@Id"}, {Folio + Added, BookId})
        Return Added
    End Function

    ''' <summary>
    ''' The columns a refresh writes: the key columns (filled into Keys), then the other imported ones.
    ''' </summary>
    Private Shared Function SourceColumns(ByVal KeyCols As CLS_Conf_TransfVirtual(), ByVal ColConf As List(Of CLS_FileVirtualConf), ByVal Keys As List(Of CLS_FileVirtualConf)) As List(Of CLS_FileVirtualConf)
        Keys.AddRange(ColConf.Where(Function(Field) KeyCols.Any(Function(Key) Key.UKeyCol = Field.Nom_Col)))
        Return Keys.Concat(ColConf.Where(Function(Field) Field.Inc_Col = lp.LiteralConfirmation AndAlso Not Keys.Contains(Field))).ToList()
    End Function

    Private Function Load(Of T As New)(ByVal Sql As String, ByVal BookId As Integer, ByVal Columns As String()) As List(Of T)
        Dim Result As New List(Of T)
        For Each Row As DataRow In ExecuteDatatable(Sql, {"@Id"}, {BookId}).Rows
            Dim Item As New T
            CLS_FieldRows.Load(Item, Row, Columns.Concat({"Id"}).ToArray(), Columns.Concat({"Id"}).ToArray())
            Result.Add(Item)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' A date never set goes as NULL.
    ''' </summary>
    Private Shared Function Values(ByVal Item As Object, ByVal Columns As String()) As Object()
        Return Columns.Select(Function(Column) As Object
                                  Dim Value As Object = CallByName(Item, Column, CallType.Get)
                                  If TypeOf Value Is Date AndAlso CDate(Value) = Date.MinValue Then Return DBNull.Value
                                  Return If(Value, DBNull.Value)
                              End Function).ToArray()
    End Function
#End Region

End Class
End Namespace
