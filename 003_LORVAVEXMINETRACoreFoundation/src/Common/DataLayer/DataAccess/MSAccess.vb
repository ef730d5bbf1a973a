Imports System.Data.Odbc

Namespace Common.DataLayer.DataAccess
''' <summary>
''' MS Access files (.mdb) read through ODBC: Microsoft's Access driver on Windows, elsewhere the MDBTools
''' driver (Debian's odbc-mdbtools with unixodbc), which reads and does not write.
''' </summary>
Public NotInheritable Class MSAccess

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
        Using Connection As OdbcConnection = Open(MdbFile, Password)
            Return (From Row As DataRow In Connection.GetSchema("Tables").Rows
                    Where Row("TABLE_TYPE").ToString() = "TABLE"
                    Let Name As String = Row("TABLE_NAME").ToString() Order By Name Select Name).ToList()
        End Using
    End Function

    ''' <summary>
    ''' Up to the first 100 rows of the table. ProgressMaximum is set to 100 before reading and
    ''' ProgressValue to the number of rows read.
    ''' </summary>
    Public Shared Function GetTop100DataTable(ByVal MdbFile As String, ByVal Password As String, ByVal TableName As String,
                                              ByRef ProgressMaximum As Integer, ByRef ProgressValue As Integer) As DataTable
        ProgressMaximum = 100
        Return Read(MdbFile, Password, TableName, ProgressMaximum, ProgressValue)
    End Function

    ''' <summary>
    ''' Every row of the table.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal MdbFile As String, ByVal Password As String, ByVal TableName As String) As DataTable
        Return Read(MdbFile, Password, TableName, Integer.MaxValue, 0)
    End Function

    Private Shared Function Read(ByVal MdbFile As String, ByVal Password As String, ByVal TableName As String, ByVal Limit As Integer, ByRef Count As Integer) As DataTable
        Dim Result As New DataTable(TableName)
        Count = 0
        Using Connection As OdbcConnection = Open(MdbFile, Password)
            Using Command As New OdbcCommand("SELECT * FROM [" & TableName & "]", Connection)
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
        Dim Driver As String = If(Environment.OSVersion.Platform = PlatformID.Win32NT, "Microsoft Access Driver (*.mdb, *.accdb)", "MDBTools")
        Dim Connection As New OdbcConnection(String.Format("Driver={{{0}}};DBQ={1};PWD={2};", Driver, MdbFile, Password))
        Connection.Open()
        Return Connection
    End Function

End Class
End Namespace
