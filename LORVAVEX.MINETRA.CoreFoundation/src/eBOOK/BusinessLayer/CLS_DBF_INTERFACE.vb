' Returns the DBF table found by table name and path as a DataTable, or Nothing when either
' argument is null or whitespace-only, or when the query throws.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Namespace eBook.BusinessLayer
Public Class CLS_DBF_INTERFACE
    Public Shared Function getDBFTable(TableName As String, Path As String) As Data.DataTable
        Try
            If TableName IsNot Nothing AndAlso TableName.Trim() <> String.Empty AndAlso Path IsNot Nothing AndAlso Path.Trim() <> String.Empty Then
                getDBFTable = CLS_DBFQUERY.QueryDBF(TableName, Path)
            Else
                getDBFTable = Nothing
            End If
        Catch ex As Exception
            ' Callers get Nothing both here and for blank arguments, so they cannot tell the two
            ' cases apart.
            Console.WriteLine("Erro ao executar a função: " + ex.TargetSite.Name() + ". Erro: " + ex.Message)
            Return Nothing
        End Try
    End Function
End Class
End Namespace
