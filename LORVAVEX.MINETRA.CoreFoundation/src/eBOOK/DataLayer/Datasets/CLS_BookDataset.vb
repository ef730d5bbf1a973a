Imports System.Data.SqlClient
Imports System.Text
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]

Namespace eBOOK.DataLayer.Datasets
''' <summary>
''' Loads one book's header rows, and optionally its detail rows, into DataTables through
''' SqlDataAdapters. Their insert, update and delete commands come from SqlCommandBuilder and are
''' then passed through CLS_BookDataAdapter. Update later writes pending row changes back after
''' stamping audit columns. Every constructor ends in AddNewBook, so HeaderTable, TableName and
''' HeaderAdapter are set once construction succeeds.
''' </summary>
Public Class CLS_BookDataset

#Region "CONSTRUCTOR"

    ''' <summary>
    ''' Uses the configured system connection; an empty filter and order add no WHERE or ORDER BY,
    ''' so the whole header table is loaded.
    ''' </summary>
    Public Sub New(ByVal BookId As Integer)
        Call SetConnectionString()
        Call AddNewBook(BookId, String.Empty, String.Empty)
    End Sub

    ''' <summary>
    ''' Instanciate the object and load the header table of the BOOK
    ''' </summary>
    ''' <param name="BookId">ID of the Book</param>
    ''' <param name="DesiredFilter">Filter applied to the header table</param>
    Public Sub New(ByVal BookId As Integer, ByVal DesiredFilter As String)
        Call SetConnectionString()
        Call AddNewBook(BookId, DesiredFilter, String.Empty)
    End Sub

    ''' <summary>
    ''' Only this overload can load details. With LoadDetails False, DetailsTable, DetailsAdapter
    ''' and BookDataSet stay Nothing, so UpdateDetails returns early and Update writes only the
    ''' header.
    ''' </summary>
    Public Sub New(ByVal BookId As Integer, ByVal DesiredFilter As String, ByVal OrderString As String, ByVal LoadDetails As Boolean)
        Call SetConnectionString()
        If LoadDetails Then
            Call AddNewBookWithDetails(BookId, DesiredFilter, OrderString)
        Else
            Call AddNewBook(BookId, DesiredFilter, OrderString)
        End If
    End Sub

    ''' <summary>
    ''' This is the only overload that does not call SetConnectionString, so a blank
    ''' pConnectionString is kept as given rather than replaced by the system connection.
    ''' </summary>
    Public Sub New(pConnectionString As String, ByVal BookId As Integer, ByVal DesiredFilter As String)
        ConnectionString = pConnectionString
        Call AddNewBook(BookId, DesiredFilter, String.Empty)
    End Sub

    Public Sub New(ByVal BookName As String)
        Call SetConnectionString()
        ' The book name is turned into an id by CLS_Conf_Bloq.GetBookId, built here without a
        ' connection string, unlike the overload that takes pConnectionString.
        Call AddNewBook(New CLS_Conf_Bloq().GetBookId(BookName), String.Empty, String.Empty)
    End Sub

    Public Sub New(ByVal BookName As String, ByVal DesiredFilter As String)
        Call SetConnectionString()
        Call AddNewBook(New CLS_Conf_Bloq().GetBookId(BookName), DesiredFilter, String.Empty)
    End Sub

    Public Sub New(ByVal BookId As Integer, ByVal DesiredFilter As String, ByVal OrderString As String)
        Call SetConnectionString()
        Call AddNewBook(BookId, DesiredFilter, OrderString)
    End Sub

    Public Sub New(ByVal BookName As String, ByVal DesiredFilter As String, ByVal OrderString As String)
        Call SetConnectionString()
        Call AddNewBook(New CLS_Conf_Bloq().GetBookId(BookName), DesiredFilter, OrderString)
    End Sub

    Public Sub New(ByVal BookId As Integer, ByVal DesiredFilter As String, ByVal OrderString As String, ByVal pConnectionString As String)
        ' The supplied string is assigned first, so SetConnectionString replaces it only when it
        ' is Nothing or blank.
        ConnectionString = pConnectionString
        Call SetConnectionString()
        Call AddNewBook(BookId, DesiredFilter, OrderString)
    End Sub

    Public Sub New(ByVal BookName As String, ByVal DesiredFilter As String, ByVal OrderString As String, ByVal pConnectionString As String)
        ConnectionString = pConnectionString
        Call SetConnectionString()
        ' The id lookup uses the same supplied connection string as the table load that follows.
        Dim MyBook As New CLS_Conf_Bloq(pConnectionString)
        Dim BookId As Integer = MyBook.GetBookId(BookName, pConnectionString)
        Call AddNewBook(BookId, DesiredFilter, OrderString)
    End Sub

    Public Sub New(ByVal BookName As String, ByVal DesiredFilter As String, ByVal Transaction As CLS_SqlCommandWithTransaction)
        Call SetConnectionString()
        ' Both the id lookup and the header load run on the caller's transaction, so they see
        ' changes already made inside it.
        Dim MyBook As New CLS_Conf_Bloq With {.Transaction = Transaction}
        Call AddNewBook(MyBook.GetBookId(BookName), DesiredFilter, String.Empty, Transaction)
    End Sub

#End Region

#Region "PROPERTIES"

    ''' <summary>
    ''' Header Data Table, return the HeaderTable to the Grid
    ''' </summary>
    ''' <value>DataTable</value>
    ''' <returns>DataTAble</returns>
    Property HeaderTable() As DataTable

#End Region

#Region "PROPERTIES"

    ''' <summary>
    ''' Name of the Header Table
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Property TableName() As String

    ''' <summary>
    ''' Connection string used to access the Book
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Property ConnectionString() As String

#End Region

#Region "DETAILS PROPERTIES-----------"

    ''' <summary>
    ''' DetailsTable of the Book
    ''' </summary>
    ''' <value>DATATABLE</value>
    ''' <returns>DATATABLE</returns>
    Property DetailsTable() As DataTable

    ''' <summary>
    ''' Detail TableName of the Book
    ''' </summary>
    ''' <value>STRING</value>
    ''' <returns>STRING</returns>
    Property TableNameDet() As String

    ''' <summary>
    ''' Set only by AddNewBookWithDetails. It holds HeaderTable, DetailsTable and the relation named
    ''' Detail that UpdateDetails uses to find each detail row's parent.
    ''' </summary>
    Property BookDataSet As DataSet

#End Region

#Region "PRIVATE CONNECTION"

    Private Sub SetConnectionString()
        ' Fills the connection string from CONFIG only when it is Nothing, empty or whitespace; a
        ' value already supplied always wins.
        If (ConnectionString Is Nothing) OrElse (ConnectionString.Trim = String.Empty) Then
            ConnectionString = CONFIG.SystemConnectionString
        End If
    End Sub

#End Region

#Region "ROW DATA"

    ''' <summary>
    ''' Kept after loading so FillTable can reuse its select command and Update can reuse its
    ''' generated insert, update and delete commands.
    ''' </summary>
    Private HeaderAdapter As SqlDataAdapter  ' Header Table Adapter
    ''' <summary>
    ''' Set only when details are loaded; its write commands are generated from a separate
    ''' unfiltered query over the detail table.
    ''' </summary>
    Private DetailsAdapter As SqlDataAdapter  ' Details Table Adapter

    ''' <summary>
    ''' Adding a new Book
    ''' </summary>
    ''' <param name="BookId">BookId AS INTEGER</param>
    ''' <param name="DesiredFilter">Filter applied to the header table</param>
    ''' <param name="DesiredOrder">Order applied to the header table</param>
    Private Sub AddNewBook(ByVal BookId As Integer, ByVal DesiredFilter As String, ByVal DesiredOrder As String)
        ' Builds the header select, creates the adapter and its write commands, fills HeaderTable
        ' and sets column defaults for rows added later. Any failure is rethrown as a plain
        ' Exception whose text combines localized message 4 with the original message.
        Try
            ' Creando un Adaptador que se utiliza para determinar el nombre de las columnas
            ' del header table
            Me.TableName = GetHeaderTableName(BookId, Me.ConnectionString)

            Dim Sq_Hd As New StringBuilder
            ' Example: table T, filter Erased = 0 and order EntryOn DESC give SELECT * FROM [T]
            ' WHERE Erased = 0 ORDER BY EntryOn DESC. The filter and order text are inserted
            ' verbatim, so they must be valid T-SQL against this table.
            Sq_Hd.AppendFormat("SELECT * FROM [{0}] ", Me.TableName)
            Sq_Hd.AppendFormat("{0}", IIf(Not String.IsNullOrEmpty(DesiredFilter), String.Format("WHERE {0}", DesiredFilter), String.Empty))
            Sq_Hd.Append(" ")
            If Not String.IsNullOrEmpty(DesiredOrder) Then
                Sq_Hd.Append(String.Format("ORDER BY {0}", DesiredOrder))
            End If

            ' When SqlHelper.CHKConnections is set, the select runs on the connection and
            ' transaction that SqlHelper.GetCHKConnections returns for this connection string.
            ' Otherwise the adapter opens and closes its own connection from the string.
            If SqlHelper.CHKConnections IsNot Nothing Then
                Dim MyConnectionAndTransaction As Tuple(Of SqlConnection, SqlTransaction) = SqlHelper.GetCHKConnections(Me.ConnectionString)
                Dim Sq_Hd_Command As New SqlClient.SqlCommand(Sq_Hd.ToString, MyConnectionAndTransaction.Item1, MyConnectionAndTransaction.Item2)
                Me.HeaderAdapter = New SqlClient.SqlDataAdapter(Sq_Hd_Command)
            Else
                Me.HeaderAdapter = New SqlClient.SqlDataAdapter(Sq_Hd.ToString, Me.ConnectionString)
            End If

            ' The builder reads the schema of the single-table select to generate commands;
            ' bracket quoting matches the [name] style used in the select.
            Dim cmdBldr As New SqlCommandBuilder(HeaderAdapter)
            Try
                ' Especificando el SQL Quote Character
                cmdBldr.QuotePrefix = "["
                cmdBldr.QuoteSuffix = "]"

                ' CommandTimeout is in seconds, and the string converts to 40 through VB's
                ' implicit conversion.
                HeaderAdapter.SelectCommand.CommandTimeout = "40"
                ' GetInsertCommand(True) names parameters after the columns. The result is handed
                ' to CLS_BookDataAdapter, and whatever command it returns is what Update executes
                ' for added rows.
                HeaderAdapter.InsertCommand = CLS_BookDataAdapter.GetBookInsertCommand(cmdBldr.GetInsertCommand(True))
                HeaderAdapter.InsertCommand.CommandTimeout = "40"
                HeaderAdapter.DeleteCommand = CLS_BookDataAdapter.GetBookDeleteCommand(Me.TableName, cmdBldr.GetDeleteCommand(True))
                HeaderAdapter.UpdateCommand = CLS_BookDataAdapter.GetBookUpdateCommand(cmdBldr.GetUpdateCommand(True))

                Me.HeaderTable = New DataTable("Master")
                Me.HeaderAdapter.Fill(Me.HeaderTable)

                ' These defaults apply only to rows added to HeaderTable after loading, so a new
                ' row already carries this book's id and 0, 0, 1 in EntryBy, Erased and Valid.
                Me.HeaderTable.Columns("IdBook").DefaultValue = BookId
                Me.HeaderTable.Columns("EntryBy").DefaultValue = 0
                Me.HeaderTable.Columns("Erased").DefaultValue = 0
                Me.HeaderTable.Columns("Valid").DefaultValue = 1
                ' Guid.NewGuid is evaluated once here, so every new row shares this single default
                ' RowId until Update gives each added row its own Guid.
                If Me.HeaderTable.Columns.Contains("RowId") Then Me.HeaderTable.Columns("RowId").DefaultValue = Guid.NewGuid
            Finally
                cmdBldr.Dispose()
            End Try

        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(4), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the other AddNewBook, but the table-name lookup, the select and all three
    ''' write commands are bound to the caller's transaction and its connection, with no SqlHelper
    ''' branch.
    ''' </summary>
    Private Sub AddNewBook(ByVal BookId As Integer, ByVal DesiredFilter As String, ByVal DesiredOrder As String, ByVal Transaction As CLS_SqlCommandWithTransaction)
        Try
            ' Creando un Adaptador que se utiliza para determinar el nombre de las columnas
            ' del header table
            Me.TableName = GetHeaderTableName(BookId, Transaction)

            Dim Sq_Hd As New StringBuilder
            Sq_Hd.AppendFormat("SELECT * FROM [{0}] ", Me.TableName)
            Sq_Hd.AppendFormat("{0}", IIf(Not String.IsNullOrEmpty(DesiredFilter), String.Format("WHERE {0}", DesiredFilter), String.Empty))
            Sq_Hd.Append(" ")
            If Not String.IsNullOrEmpty(DesiredOrder) Then
                Sq_Hd.Append(String.Format("ORDER BY {0}", DesiredOrder))
            End If

            Dim Sq_Hd_Command As New SqlClient.SqlCommand(Sq_Hd.ToString, Transaction.Transaction.Connection, Transaction.Transaction)
            Me.HeaderAdapter = New SqlClient.SqlDataAdapter(Sq_Hd_Command)

            Dim cmdBldr As New SqlCommandBuilder(HeaderAdapter)
            Try

                ' Especificando el SQL Quote Character
                cmdBldr.QuotePrefix = "["
                cmdBldr.QuoteSuffix = "]"

                HeaderAdapter.SelectCommand.CommandTimeout = "40"
                ' SqlClient requires every command run on a connection with an open local
                ' transaction to carry that transaction, so each command built here gets it too.
                HeaderAdapter.SelectCommand.Transaction = Transaction.Transaction

                HeaderAdapter.InsertCommand = CLS_BookDataAdapter.GetBookInsertCommand(cmdBldr.GetInsertCommand(True))
                HeaderAdapter.InsertCommand.CommandTimeout = "40"
                HeaderAdapter.InsertCommand.Transaction = Transaction.Transaction

                HeaderAdapter.DeleteCommand = CLS_BookDataAdapter.GetBookDeleteCommand(Me.TableName, cmdBldr.GetDeleteCommand(True))
                HeaderAdapter.DeleteCommand.Transaction = Transaction.Transaction
                HeaderAdapter.UpdateCommand = CLS_BookDataAdapter.GetBookUpdateCommand(cmdBldr.GetUpdateCommand(True))
                HeaderAdapter.UpdateCommand.Transaction = Transaction.Transaction

                Me.HeaderTable = New DataTable("Master")
                Me.HeaderAdapter.Fill(Me.HeaderTable)

                Me.HeaderTable.Columns("IdBook").DefaultValue = BookId
                Me.HeaderTable.Columns("EntryBy").DefaultValue = 0
                Me.HeaderTable.Columns("Erased").DefaultValue = 0
                Me.HeaderTable.Columns("Valid").DefaultValue = 1
                If Me.HeaderTable.Columns.Contains("RowId") Then Me.HeaderTable.Columns("RowId").DefaultValue = Guid.NewGuid

            Finally
                cmdBldr.Dispose()
            End Try

        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(4), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Hace el llenado del Header DataTable Agregando la informacion del predefinded filter
    ''' </summary>
    ''' <param name="predefinedFilter">string</param>
    Public Sub FillTable(ByVal predefinedFilter As String)
        Try
            ' Does nothing when no header table has been loaded. Otherwise the select text is
            ' replaced, so the filter and order given at construction no longer apply.
            If Not String.IsNullOrEmpty(Me.TableName) AndAlso Not Me.HeaderTable Is Nothing Then
                ' Example: filter Valid = 1 on table T gives SELECT * FROM [T] WHERE Valid = 1. A
                ' blank filter loads every row, and a Nothing filter fails at Trim and is rethrown
                ' with message 19.
                Me.HeaderAdapter.SelectCommand.CommandText = String.Format("SELECT * FROM [{0}] {1}", Me.TableName, IIf(Not predefinedFilter.Trim = String.Empty, String.Concat("WHERE ", predefinedFilter), String.Empty))
                ' Clear drops all current rows, including unsaved edits, before refilling.
                ' AcceptChanges then marks the reloaded rows unchanged, so Update sends none of
                ' them.
                Me.HeaderTable.Clear()
                Me.HeaderAdapter.Fill(Me.HeaderTable)
                Me.HeaderTable.AcceptChanges()
            End If
        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(19), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Update the table
    ''' </summary>
    ''' <remarks>Salva la informacion al update.</remarks>
    Public Sub Update()
        Dim addMods() As DataRow
        Dim dr As DataRow
        Dim script As String = String.Empty

        ' Stamps audit columns on added and modified header rows, runs the header and detail
        ' writes on one connection and transaction, and rethrows any failure with localized
        ' message 11.
        Try
            ' The global user's login fills EntryBy and UpdateBy, so Update refuses to run without
            ' one.
            If gUsuario Is Nothing Then Throw New Exception(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(17))

            ' Updating changes for ADDED ROWS
            addMods = Me.HeaderTable.Select(String.Empty, String.Empty, DataViewRowState.Added)
            If addMods.Length > 0 Then
                For Each dr In addMods
                    dr("EntryOn") = Now
                    dr("EntryBy") = gUsuario.Login
                    ' Replaces the shared RowId default set at load time with a fresh Guid for
                    ' each added row, so two rows added in one session do not carry the same
                    ' RowId.
                    If Me.HeaderTable.Columns.Contains("RowId") Then dr("RowId") = Guid.NewGuid
                Next
            End If

            ' ModifiedCurrent picks rows edited since the last AcceptChanges. Added rows keep
            ' their Added state despite the stamps above, and deleted rows appear in neither
            ' selection and get no stamps.
            addMods = Me.HeaderTable.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent)

            If addMods.Length > 0 Then
                For Each dr In addMods
                    dr("UpdateOn") = Now
                    dr("UpdateBy") = gUsuario.Login
                Next
            End If

            ' Falls back to the system connection string if it is still empty at save time.
            If String.IsNullOrEmpty(Me.ConnectionString) AndAlso Not CONFIG Is Nothing AndAlso Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then
                ConnectionString = CONFIG.SystemConnectionString
            End If

            Dim MyConn As SqlConnection
            Dim MyTrans As SqlTransaction

            ' With SqlHelper.CHKConnections set, the connection and transaction belong to
            ' SqlHelper and are neither committed, rolled back nor closed here. Otherwise this
            ' method opens a new connection and begins a ReadCommitted transaction that it owns.
            If Not SqlHelper.CHKConnections Is Nothing Then
                Dim MyCHKConnAndTrans As Tuple(Of SqlConnection, SqlTransaction) = SqlHelper.GetCHKConnections(Me.ConnectionString)
                MyConn = MyCHKConnAndTrans.Item1
                MyTrans = MyCHKConnAndTrans.Item2
            Else
                MyConn = New SqlConnection(Me.ConnectionString)
                MyConn.Open()
                MyTrans = MyConn.BeginTransaction(IsolationLevel.ReadCommitted)
            End If

            ' TransaCTION.
            Me.HeaderAdapter.InsertCommand.Connection = MyConn
            Me.HeaderAdapter.UpdateCommand.Connection = MyConn
            Me.HeaderAdapter.DeleteCommand.Connection = MyConn
            ' Binding all three header commands to the same connection and transaction that
            ' UpdateDetails receives makes header and detail writes part of one transaction.
            Me.HeaderAdapter.InsertCommand.Transaction = MyTrans
            Me.HeaderAdapter.UpdateCommand.Transaction = MyTrans
            Me.HeaderAdapter.DeleteCommand.Transaction = MyTrans

            If Not SqlHelper.CHKConnections Is Nothing Then
                ' Header rows are written before detail rows, both through the same transaction.
                Me.HeaderAdapter.Update(Me.HeaderTable)
                Call Me.UpdateDetails(MyConn, MyTrans)
            Else
                Try
                    ' Commit happens only after both the header and detail writes succeed. On any
                    ' failure the whole transaction rolls back, and the message is kept in script
                    ' and rethrown after cleanup.
                    Me.HeaderAdapter.Update(Me.HeaderTable)
                    Call Me.UpdateDetails(MyConn, MyTrans)
                    MyTrans.Commit()
                Catch ex As Exception
                    MyTrans.Rollback()
                    script = ex.Message
                Finally
                    ' Runs on success and on failure, so the connection this method opened is
                    ' always closed.
                    MyTrans.Dispose()
                    MyConn.Close()
                End Try
            End If

            If Not String.IsNullOrEmpty(script) Then
                Throw New Exception(script)
            End If

        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(11), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Works like Update, but the writes use the caller's connection and transaction, which the
    ''' caller commits or rolls back. Only header rows are written here.
    ''' </summary>
    Public Sub Update(ByVal Transaction As CLS_SqlCommandWithTransaction)
        Dim addMods() As DataRow
        Dim dr As DataRow
        Dim script As String = String.Empty

        Try
            ' Updating changes for ADDED ROWS
            addMods = Me.HeaderTable.Select(String.Empty, String.Empty, DataViewRowState.Added)

            If addMods.Length > 0 Then
                For Each dr In addMods
                    dr("EntryOn") = Now
                    dr("EntryBy") = gUsuario.Login

                    If Me.HeaderTable.Columns.Contains("RowId") Then dr("RowId") = Guid.NewGuid
                Next
            End If

            addMods = Me.HeaderTable.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent)

            If addMods.Length > 0 Then
                For Each dr In addMods
                    dr("UpdateOn") = Now
                    dr("UpdateBy") = gUsuario.Login
                Next
            End If

            If String.IsNullOrEmpty(Me.ConnectionString) AndAlso Not CONFIG Is Nothing AndAlso Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then
                ConnectionString = CONFIG.SystemConnectionString
            End If

            ' TransaCTION.
            Me.HeaderAdapter.InsertCommand.Connection = Transaction.Connection
            Me.HeaderAdapter.UpdateCommand.Connection = Transaction.Connection
            Me.HeaderAdapter.DeleteCommand.Connection = Transaction.Connection
            Me.HeaderAdapter.InsertCommand.Transaction = Transaction.Transaction
            Me.HeaderAdapter.UpdateCommand.Transaction = Transaction.Transaction
            Me.HeaderAdapter.DeleteCommand.Transaction = Transaction.Transaction
            ' A failure here is caught and rethrown with message 11; this method rolls nothing
            ' back.
            Me.HeaderAdapter.Update(Me.HeaderTable)

            If Not String.IsNullOrEmpty(script) Then
                Throw New Exception(script)
            End If

        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(11), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

#End Region

#Region "DETAILS DATA-------------------"

    ''' <summary>
    ''' Loads detail rows whose RowId matches a header row passing the same filter, so the detail
    ''' table mirrors the filtered header set. It must run after AddNewBook because it reads
    ''' TableName.
    ''' </summary>
    Private Sub AddNewBookDetails_Det(ByVal BookId As Integer, ByVal DesiredFilter As String)
        Try
            Me.TableNameDet = GetDetailTableName(BookId, ConnectionString)

            Dim Sq_Hd As New StringBuilder
            Sq_Hd.AppendFormat("SELECT * FROM [{0}] ", Me.TableNameDet)
            ' Example: header T, detail D and filter Valid = 1 give SELECT * FROM [D] WHERE RowId
            ' IN (SELECT [T].RowId FROM [T] Where Valid = 1). Unqualified names in the filter
            ' resolve against the header table first inside the subquery.
            Sq_Hd.AppendFormat("WHERE RowId IN (SELECT [{0}].RowId FROM [{0}] {1}", Me.TableName, If(Not String.IsNullOrWhiteSpace(DesiredFilter), String.Format("Where {0}", DesiredFilter), String.Empty))
            Sq_Hd.AppendLine(")")

            Dim bta As New SqlDataAdapter
            ' A second adapter over the whole detail table, so SqlCommandBuilder can derive write
            ' commands from a plain single-table query. The ORDER BY does not affect those
            ' commands.
            Dim Sq_Hd_Command As String = String.Format("SELECT * FROM [{0}] ORDER BY ""RowId"" DESC", Me.TableNameDet)

            If SqlHelper.CHKConnections IsNot Nothing Then
                Dim MyConnectionAndTransaction As Tuple(Of SqlConnection, SqlTransaction) = SqlHelper.GetCHKConnections(Me.ConnectionString)
                Dim dsCMD As New SqlClient.SqlCommand(Sq_Hd.ToString, MyConnectionAndTransaction.Item1, MyConnectionAndTransaction.Item2)
                Me.DetailsAdapter = New SqlClient.SqlDataAdapter(dsCMD)

                Dim bta_CMD As New SqlClient.SqlCommand(Sq_Hd_Command, MyConnectionAndTransaction.Item1, MyConnectionAndTransaction.Item2)
                bta = New SqlClient.SqlDataAdapter(bta_CMD)
            Else
                Me.DetailsAdapter = New SqlClient.SqlDataAdapter(Sq_Hd.ToString, Me.ConnectionString)
                bta = New SqlClient.SqlDataAdapter(Sq_Hd_Command, Me.ConnectionString)
            End If

            ' Commands are built from bta and then attached to DetailsAdapter, so writes target
            ' the detail table directly even though DetailsAdapter selects through a subquery.
            Dim cmdBldr As New SqlCommandBuilder(bta)
            Try

                ' Especificando el SQL Quote Character
                cmdBldr.QuotePrefix = "["
                cmdBldr.QuoteSuffix = "]"

                Me.DetailsAdapter.SelectCommand.CommandTimeout = "40"
                Me.DetailsAdapter.InsertCommand = CLS_BookDataAdapter.GetBookDetInsertCommand(cmdBldr.GetInsertCommand(True))
                Me.DetailsAdapter.InsertCommand.CommandTimeout = "40"
                Me.DetailsAdapter.DeleteCommand = CLS_BookDataAdapter.GetBookDetDeleteCommand(Me.TableNameDet, cmdBldr.GetDeleteCommand(True))
                Me.DetailsAdapter.UpdateCommand = CLS_BookDataAdapter.GetBookDetUpdateCommand(cmdBldr.GetUpdateCommand(True))

                Me.DetailsTable = New DataTable("Detail")
                Me.DetailsAdapter.Fill(Me.DetailsTable)

                ' Defaults for detail rows added later: the three flags start at 0 and IdBook is
                ' set to this book.
                Me.DetailsTable.Columns("deleted").DefaultValue = 0
                Me.DetailsTable.Columns("ShowedName").DefaultValue = 0
                Me.DetailsTable.Columns("Numbered").DefaultValue = 0
                Me.DetailsTable.Columns("IdBook").DefaultValue = BookId
            Finally
                cmdBldr.Dispose()
            End Try

        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(26), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

#End Region

#Region "BOOK DATA"

    ''' <summary>
    ''' Loads header and detail rows and puts both tables in BookDataSet. It then links each header
    ''' to its details through added columns filled with new Guid strings, joined by a relation
    ''' named Detail that UpdateDetails relies on.
    ''' </summary>
    Private Sub AddNewBookWithDetails(ByVal BookId As Integer, ByVal DesiredFilter As String, ByVal OrderString As String)
        Try
            Call AddNewBook(BookId, DesiredFilter, OrderString)
            Call AddNewBookDetails_Det(BookId, DesiredFilter)

            Me.BookDataSet = New DataSet(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("60:175"))
            Me.BookDataSet.Tables.Add(HeaderTable)
            Me.BookDataSet.Tables.Add(DetailsTable)

            ' Columns are added only when missing; added without a type they are string columns,
            ' which fits the Guid strings written below.
            If Not HeaderTable.Columns.Contains(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39")) Then
                HeaderTable.Columns.Add(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39"))
            End If

            If Not DetailsTable.Columns.Contains(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39")) Then
                DetailsTable.Columns.Add(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39"))
            End If

            If Not DetailsTable.Columns.Contains(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:86")) Then
                DetailsTable.Columns.Add(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:86"))
            End If

            Dim dr As DataRow

            ' Each header row gets a fresh Guid string in the column named by text key 62:39. Its
            ' detail rows are found by applying the filter format of key 62:120 to the header's
            ' key 63:228 value. Each of them gets its own Guid in that column and copies the
            ' header's Guid into the key 62:86 column.
            For Each r As DataRow In Me.HeaderTable.Rows

                r(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39")) = Guid.NewGuid.ToString
                Dim Details() As DataRow = Me.DetailsTable.Select(String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:120"), r(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("63:228"))))

                For Each dr In Details
                    dr(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39")) = Guid.NewGuid.ToString
                    dr(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:86")) = r(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39"))
                Next

            Next

            ' Relation Detail pairs the header's key 62:39 column with the detail's key 62:86
            ' column. By default this also adds a unique constraint on the parent column, which
            ' the per-row Guids satisfy.
            Me.BookDataSet.Relations.Add("Detail", HeaderTable.Columns(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:39")), DetailsTable.Columns(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookTxt("62:86")))
            ' AcceptChanges marks the Guid assignments as unchanged, so Update does not send these
            ' rows back as modified just because of the linking columns.
            Me.HeaderTable.AcceptChanges()
            Me.DetailsTable.AcceptChanges()
        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(9), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

#End Region

#Region "UPDATE DETAILS"

    ''' <summary>
    ''' Writes pending detail changes on the connection and transaction passed in by Update, after
    ''' stamping audit columns. It returns early when details were never loaded.
    ''' </summary>
    Private Sub UpdateDetails(ByVal pConnection As SqlConnection, ByVal pTransaction As SqlTransaction)

        Try
            ' Checking details table actually exists.
            If Me.DetailsTable Is Nothing Then Return

            ' Updating changes for ADDED ROWS
            Dim addMods() As DataRow = Me.DetailsTable.Select(String.Empty, String.Empty, DataViewRowState.Added)

            If addMods.Length > 0 Then
                Dim ParentRow As DataRow
                Dim row As DataRow
                ' One timestamp is taken per pass, so every row stamped in that pass gets the same
                ' time.
                Dim currentDate As Date = Now
                For Each row In addMods
                    ' GetParentRow follows the Detail relation, so a new detail row must have its
                    ' key 62:86 column set to an existing header's Guid. A Nothing parent fails on
                    ' the next line and is rethrown with message 3.
                    ParentRow = row.GetParentRow("Detail")

                    ' New detail rows take Numbered and ShowedName from their header row,
                    ' overriding the 0 defaults set at load.
                    row("Numbered") = ParentRow("Numbered")
                    row("ShowedName") = ParentRow("ShowedName")
                    row("EntryOn") = currentDate
                    row("EntryBy") = gUsuario.Login
                    row("Valid") = 1
                Next

            End If

            addMods = Me.DetailsTable.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent)

            If addMods.Length > 0 Then
                Dim Row As DataRow
                Dim currentDate As Date = Now
                For Each Row In addMods
                    Row("UpdateOn") = currentDate
                    Row("EntryBy") = gUsuario.Login
                Next
            End If

            ' TransaCTION.
            Me.DetailsAdapter.InsertCommand.Connection = pConnection
            Me.DetailsAdapter.UpdateCommand.Connection = pConnection
            Me.DetailsAdapter.DeleteCommand.Connection = pConnection
            Me.DetailsAdapter.InsertCommand.Transaction = pTransaction
            Me.DetailsAdapter.UpdateCommand.Transaction = pTransaction
            Me.DetailsAdapter.DeleteCommand.Transaction = pTransaction

            ' Deleted detail rows are sent too. Any failure is rethrown with message 3 and, in
            ' Update's own-transaction branch, rolls back the header writes as well.
            Me.DetailsAdapter.Update(Me.DetailsTable)
        Catch ex As Exception
            Dim errMsg As String = String.Format(CLS_GLOBAL_INTERNATIONALIZATION.GetEbookMsg(3), ex.Message)
            Console.WriteLine(errMsg)
            Throw New Exception(errMsg)
        End Try
    End Sub

#End Region

End Class
End Namespace
