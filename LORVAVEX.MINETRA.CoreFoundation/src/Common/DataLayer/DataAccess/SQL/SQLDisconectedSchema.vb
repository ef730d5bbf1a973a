Imports LORVAVEX.EVRERA.DataAccess

Namespace Common.DataLayer.DataAccess.SQL
''' <summary>
''' Consultas desconectadas sobre SQL Server: cada llamada abre y cierra su propia conexión (SqlHelper).
''' </summary>
Public NotInheritable Class SQLDisconectedSchema

    Public Shared Function ExecuteDatatable(ByVal Sql As String, ByVal ConnectionString As String) As DataTable
        Return SqlHelper.ExecuteDatatable(Sql, ConnectionString)
    End Function

    Public Shared Function ExecuteScalar(ByVal Sql As String, ByVal ConnectionString As String) As Object
        Return SqlHelper.ExecuteScalar(Sql, ConnectionString)
    End Function

End Class
End Namespace
