Imports System.Data.Odbc

Namespace Common.DataLayer.DataAccess
''' <summary>
''' MS Access files (.mdb) read through ODBC: Microsoft's Access driver on Windows, elsewhere the MDBTools
''' driver (Debian's odbc-mdbtools with unixodbc), which reads and does not write.
''' </summary>
Public NotInheritable Class MSAccess

    Private Shared ReadOnly MDBTools As Boolean = Environment.OSVersion.Platform <> PlatformID.Win32NT

    ''' <summary>
    ''' True when the file opens with this password; False when the driver refuses it.
    ''' </summary>
    Public Shared Function TestConnection(ByVal MdbFile As String, ByVal Password As String) As Boolean
        Try
            Using Connection As OdbcConnection = Open(MdbFile, Password)
                Return Connection.State = ConnectionState.Open
            End Using
        Catch ex As OdbcException
            Console.WriteLine(String.Format("No se pudo abrir {0}: {1}", MdbFile, ex.Message))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The names of the file's user tables, in name order.
    ''' </summary>
    Public Shared Function GetTableCatalog(ByVal MdbFile As String, ByVal Password As String) As List(Of String)
        Dim Names As IEnumerable(Of String)
        If MDBTools Then
            ' MDBTools lists the user tables with its own statement (Mono's ODBC provider has no schema collections).
            Names = From Row As DataRow In Read(MdbFile, Password, "LIST TABLES", Integer.MaxValue, 0).Rows Select Name = Row(0).ToString()
        Else
            Using Connection As OdbcConnection = Open(MdbFile, Password)
                Names = (From Row As DataRow In Connection.GetSchema("Tables").Rows Where Row("TABLE_TYPE").ToString() = "TABLE" Select Name = Row("TABLE_NAME").ToString()).ToList()
            End Using
        End If
        Return Names.OrderBy(Function(Name) Name).ToList()
    End Function

    ''' <summary>
    ''' Up to the first 100 rows of the table. ProgressMaximum is set to 100 before reading and
    ''' ProgressValue to the number of rows read.
    ''' </summary>
    Public Shared Function GetTop100DataTable(ByVal MdbFile As String, ByVal Password As String, ByVal TableName As String,
                                              ByRef ProgressMaximum As Integer, ByRef ProgressValue As Integer) As DataTable
        ProgressMaximum = 100
        Return ReadTable(MdbFile, Password, TableName, ProgressMaximum, ProgressValue)
    End Function

    ''' <summary>
    ''' Every row of the table.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal MdbFile As String, ByVal Password As String, ByVal TableName As String) As DataTable
        Return ReadTable(MdbFile, Password, TableName, Integer.MaxValue, 0)
    End Function

    Private Shared Function ReadTable(ByVal MdbFile As String, ByVal Password As String, ByVal TableName As String, ByVal Limit As Integer, ByRef Count As Integer) As DataTable
        Dim Result As DataTable = Read(MdbFile, Password, "SELECT * FROM [" & TableName & "]", Limit, Count)
        Result.TableName = TableName
        ' Mono's ODBC provider reads the columns' names from MDBTools as empty: they come from its DESCRIBE TABLE.
        If MDBTools Then
            Dim Names As DataTable = Read(MdbFile, Password, "DESCRIBE TABLE [" & TableName & "]", Integer.MaxValue, 0)
            For i As Integer = 0 To Result.Columns.Count - 1
                Result.Columns(i).ColumnName = Names.Rows(i)(0).ToString()
            Next
        End If
        Return Result
    End Function

    Private Shared Function Read(ByVal MdbFile As String, ByVal Password As String, ByVal Sql As String, ByVal Limit As Integer, ByRef Count As Integer) As DataTable
        Dim Result As New DataTable
        Count = 0
        Using Connection As OdbcConnection = Open(MdbFile, Password)
            Using Command As New OdbcCommand(Sql, Connection)
                Using Reader As OdbcDataReader = Command.ExecuteReader()
                    For i As Integer = 0 To Reader.FieldCount - 1
                        Result.Columns.Add(Reader.GetName(i), Reader.GetFieldType(i))
                    Next
                    While Count < Limit AndAlso Reader.Read()
                        Dim Values(Reader.FieldCount - 1) As Object
                        Reader.GetValues(Values)
                        Result.Rows.Add(Values)
                        Count += 1
                    End While
                End Using
            End Using
        End Using
        Return Result
    End Function

    Private Shared Function Open(ByVal MdbFile As String, ByVal Password As String) As OdbcConnection
        Dim Connection As New OdbcConnection(String.Format("Driver={{{0}}};DBQ={1};PWD={2};", If(MDBTools, "MDBTools", "Microsoft Access Driver (*.mdb, *.accdb)"), MdbFile, Password))
        Connection.Open()
        Return Connection
    End Function

End Class
End Namespace
