' Two shared routines each open a connection from CONFIG.CONN_STRING_BOOK, run one stored
' procedure on integer keys, and release everything in Finally. Neither returns a result; any
' error is shown to the user and then rethrown, so callers still see the failure.
Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.GLOBAL
Imports DevExpress.XtraEditors

Namespace eBook
Public Class CLS_IDRELACIONAL

    ''' <summary>
    ''' Links document NUM_DOC to block CVE_BLOQ through a stored procedure. Errors are shown
    ''' in a message box and then passed on to the caller.
    ''' </summary>
    Public Shared Sub GUARDAR_(CVE_BLOQ As Integer, NUM_DOC As Integer)
        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Try
            cn = New SqlConnection(CONFIG.CONN_STRING_BOOK)
            cn.Open()
            cmd = New SqlCommand
            cmd.Connection = cn
            ' CommandTimeout is in seconds, so the procedure may run up to 99 seconds before the
            ' call fails with a timeout.
            cmd.CommandTimeout = 99
            cmd.CommandText = "GUARDAR_ID_RELACION_BLOQ_DOCTO"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("CVE_BLOQ", CVE_BLOQ)
            cmd.Parameters.AddWithValue("NUM_DOC", NUM_DOC)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Log_: " & ex.Message)
            ' A bare Throw rethrows the same exception with its original stack trace intact.
            Throw
        Finally
            ' The checks matter because a failing constructor leaves cn Nothing, and a failing
            ' Open leaves cmd Nothing.
            If cn IsNot Nothing Then cn.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            If cn IsNot Nothing Then cn.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as GUARDAR_, but calls an update procedure and passes CVE_ENC as a
    ''' third parameter for the block and document pair.
    ''' </summary>
    Public Shared Sub ACTUALIZAR_(CVE_BLOQ As Integer, NUM_DOC As Integer, CVE_ENC As Integer)
        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Try
            cn = New SqlConnection(CONFIG.CONN_STRING_BOOK)
            cn.Open()
            cmd = New SqlCommand
            cmd.Connection = cn
            cmd.CommandTimeout = 99
            cmd.CommandText = "ACTUALIZAR_ID_RELACION_BLOQ_DOCTO_ENCUADERNACION"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("CVE_BLOQ", CVE_BLOQ)
            cmd.Parameters.AddWithValue("NUM_DOC", NUM_DOC)
            cmd.Parameters.AddWithValue("CVE_ENC", CVE_ENC)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Log_: " & ex.Message)
            Throw
        Finally
            If cn IsNot Nothing Then cn.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            If cn IsNot Nothing Then cn.Dispose()
        End Try
    End Sub
End Class
End Namespace
