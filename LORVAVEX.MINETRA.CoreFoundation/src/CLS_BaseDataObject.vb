' Gives data classes a connection string that defaults to the system one, plus three SQL Server
' helpers. Each helper opens its own connection, binds parameters by pairing name and value
' arrays, runs the command and disposes of everything in Finally. InsertRow and UpdateRow build
' parameterized INSERT and UPDATE text from column lists and run it through ExecuteScalar and
' ExecuteNonQuery. No connection or transaction is held between calls.
Imports LORVAVEX.EVRERA
Imports System.Data.SqlClient

Public Class CLS_BaseDataObject
    Private _mstring_connectionstring As String
    Public Property ConnectionString As String
        Get
            Return _mstring_connectionstring
        End Get
        Set(ByVal value As String)
            _mstring_connectionstring = value
        End Set
    End Property
    Public Sub New()
        ' The string stays Nothing when the global config is missing or empty, so it must be set
        ' before any Execute call.
        If [GLOBAL].CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString.ToString
    End Sub
    ''' <summary>
    ''' Names and values are paired by position. When the array lengths differ, no parameter is
    ''' added and the command runs without any.
    ''' </summary>
    Private Sub CreateParameters(ByVal cmd As SqlClient.SqlCommand, ByVal CommandText As String(), ByVal Parameters As Object())
        If CommandText.Length = Parameters.Length Then
            For i As Integer = 0 To CommandText.Length - 1
                cmd.Parameters.AddWithValue(CommandText(i), Parameters(i))
            Next
        End If
    End Sub
    Public Function ExecuteNonQuery(ByVal CommandText As String, ByVal ParamNames As String(), ByVal ParamValues As Object()) As Integer
        Dim myconn As New SqlClient.SqlConnection(ConnectionString)
        myconn.Open()
        Dim mycmd As New SqlClient.SqlCommand(CommandText, myconn)
        Dim result As Integer
        Try
            ' Non-query and scalar commands get 120 seconds, while DataTable fills below get 480.
            mycmd.CommandTimeout = 120
            If ParamNames IsNot Nothing Then CreateParameters(mycmd, ParamNames, ParamValues)
            result = mycmd.ExecuteNonQuery
        Finally
            myconn.Close()
            If myconn IsNot Nothing Then myconn.Dispose()
            If mycmd IsNot Nothing Then mycmd.Dispose()
        End Try
        Return result
    End Function
    Public Function ExecuteScalar(ByVal CommandText As String, ByVal ParamNames As String(), ByVal ParamValues As Object()) As Object
        Dim myconn As New SqlClient.SqlConnection(ConnectionString)
        myconn.Open()
        Dim mycmd As New SqlClient.SqlCommand(CommandText, myconn)
        Dim result As Object
        Try
            mycmd.CommandTimeout = 120
            If ParamNames IsNot Nothing Then CreateParameters(mycmd, ParamNames, ParamValues)
            ' This yields the first column of the first row, and Nothing when the result set is
            ' empty.
            result = mycmd.ExecuteScalar
        Finally
            myconn.Close()
            If myconn IsNot Nothing Then myconn.Dispose()
            If mycmd IsNot Nothing Then mycmd.Dispose()
        End Try
        Return result
    End Function
    Public Function ExecuteDatatable(ByVal CommandText As String, ByVal ParamNames As String(), ByVal ParamValues As Object()) As DataTable
        Dim Res As New DataTable
        Dim myconn As New SqlClient.SqlConnection(ConnectionString)
        myconn.Open()
        Dim mycmd As New SqlClient.SqlCommand(CommandText, myconn)
        Dim mydap As SqlClient.SqlDataAdapter = Nothing
        Try
            mycmd.CommandTimeout = 480
            If ParamNames IsNot Nothing Then CreateParameters(mycmd, ParamNames, ParamValues)
            mydap = New SqlClient.SqlDataAdapter(mycmd)
            ' A query that matches nothing leaves Res as a table with columns but zero rows.
            mydap.Fill(Res)
        Finally
            myconn.Close()
            If myconn IsNot Nothing Then myconn.Dispose()
            If mycmd IsNot Nothing Then mycmd.Dispose()
            If mydap IsNot Nothing Then mydap.Dispose()
        End Try
        Return Res
    End Function
    ''' <summary>
    ''' Inserts one row into Table, each value going as the parameter named after its column, and
    ''' returns the new row's identity. Column names go in brackets, here and in UpdateRow.
    ''' </summary>
    Public Function InsertRow(ByVal Table As String, ByVal Columns As String(), ByVal Values As Object()) As Integer
        ' With Table "T" and Columns {"A","B"}, the text is INSERT INTO T ([A], [B]) VALUES (@A,
        ' @B); SELECT SCOPE_IDENTITY(), with parameters @A and @B. The table needs an identity
        ' column, because a NULL identity cannot pass through CInt.
        Return CInt(ExecuteScalar("INSERT INTO " & Table & " ([" & String.Join("], [", Columns) & "]) VALUES (@" & String.Join(", @", Columns) & "); SELECT SCOPE_IDENTITY()",
                                  Columns.Select(Function(Column) "@" & Column).ToArray(), Values))
    End Function
    ''' <summary>
    ''' Sets every column of Columns in the row whose IdColumn is Id; returns the rows updated.
    ''' </summary>
    Public Function UpdateRow(ByVal Table As String, ByVal IdColumn As String, ByVal Id As Object, ByVal Columns As String(), ByVal Values As Object()) As Integer
        ' With Columns {"A"}, IdColumn "K" and Id 5, the text is UPDATE T SET [A] = @A WHERE [K] =
        ' @Id, with names {"@A","@Id"} and values {value, 5}. A column named Id would produce a
        ' second @Id.
        Return ExecuteNonQuery("UPDATE " & Table & " SET " & String.Join(", ", Columns.Select(Function(Column) "[" & Column & "] = @" & Column)) & " WHERE [" & IdColumn & "] = @Id",
                               Columns.Select(Function(Column) "@" & Column).Concat({"@Id"}).ToArray(), Values.Concat({Id}).ToArray())
    End Function
End Class
