Imports System.Data.SqlClient

Namespace DataAccess
''' <summary>
''' Ejecuta sentencias SQL sobre SQL Server con la cadena de conexión que recibe.
''' </summary>
Public NotInheritable Class SqlHelper

    ''' <summary>
    ''' Conexiones con una transacción abierta, por cadena de conexión. Mientras no sea Nothing,
    ''' las escrituras de las capas de datos se unen a la transacción en lugar de abrir otra.
    ''' </summary>
    Public Shared CHKConnections As Dictionary(Of String, Tuple(Of SqlConnection, SqlTransaction))

    Public Shared Function GetCHKConnections(ByVal ConnectionString As String) As Tuple(Of SqlConnection, SqlTransaction)
        Dim Chk As Tuple(Of SqlConnection, SqlTransaction) = Nothing
        If CHKConnections IsNot Nothing Then CHKConnections.TryGetValue(ConnectionString, Chk)
        Return Chk
    End Function

    Public Shared Function ExecuteDatatable(ByVal Sql As String, ByVal ConnectionString As String) As DataTable
        Dim Table As New DataTable
        Using Adapter As New SqlDataAdapter(Sql, ConnectionString)
            Adapter.Fill(Table)
        End Using
        Return Table
    End Function

    Public Shared Function ExecuteScalar(ByVal Sql As String, ByVal ConnectionString As String) As Object
        Using Connection As New SqlConnection(ConnectionString), Command As New SqlCommand(Sql, Connection)
            Connection.Open()
            Return Command.ExecuteScalar()
        End Using
    End Function

    Public Shared Function ExecuteNonQuery(ByVal Sql As String, ByVal ConnectionString As String) As Integer
        Using Connection As New SqlConnection(ConnectionString), Command As New SqlCommand(Sql, Connection)
            Connection.Open()
            Return Command.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' True cuando se puede abrir una conexión con la cadena dada.
    ''' </summary>
    Public Shared Function VerifyDatabaseConnection(ByVal ConnectionString As String) As Boolean
        Try
            Using Connection As New SqlConnection(ConnectionString)
                Connection.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
