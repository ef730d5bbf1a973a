Imports System.Text
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer
    Public Class CLS_INTEGRATOR
        ''' <summary>
        ''' Copies the system connection string from the global configuration only when a
        ''' configuration exists and the string is non-empty; otherwise ConnectionString stays
        ''' Nothing until a caller sets it.
        ''' </summary>
        Public Sub New()

            If [GLOBAL].CONFIG IsNot Nothing Then
                If Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                    ConnectionString = [GLOBAL].CONFIG.SystemConnectionString.ToString()
                End If
            End If
        End Sub
        Public Property ConnectionString As String
        Public Function GetDocumentId(ByVal BookName As String, ByVal Filter As String) As Integer
            Try
                ' The book name is resolved to its header table through CLS_MAESTRA, using this
                ' instance's connection string.
                Dim TableName As String = New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(BookName)
                If String.IsNullOrWhiteSpace(TableName) Then Throw New System.Exception($"The book {BookName} does not exist")
                ' With a blank Filter no query runs and the function falls through, so it returns
                ' the Integer default 0; a missing or NULL ID also gives 0.
                If Not String.IsNullOrWhiteSpace(Filter) Then
                    Dim sb As New System.Text.StringBuilder
                    sb.AppendFormat("SELECT ID FROM {0} WHERE {1}", TableName, Filter)
                    Dim obj As Object = SqlHelper.ExecuteScalar(sb.ToString, Me.ConnectionString)
                    If obj IsNot Nothing Then
                        If Not IsDBNull(obj) Then
                            Return CInt(obj)
                        End If
                    End If
                End If
            Catch ex As System.Exception
                ' Any failure, including the missing-book exception above, is rethrown with only
                ' the inner message kept.
                Throw New System.Exception($"An error occured while get DocumentId. Message: {ex.Message}")
            End Try
        End Function

        Public Sub SaveRelationalFieldValue(ByVal BookName As String, ByVal dt As DataTable)
            Try
                ' Nothing is written for an empty table or an unknown book.
                If dt Is Nothing OrElse dt.Rows.Count <= 0 Then Return
                Dim Tablename As String = New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(BookName)
                If String.IsNullOrWhiteSpace(Tablename) Then Return


                Dim sb As New StringBuilder

                sb.AppendFormat("MERGE INTO {0} FLD_DEST ", Tablename)

                Dim sbSelect As New StringBuilder("Select ")
                sbSelect.AppendLine()
                Dim isFirst As Boolean = True

                ' Each row becomes a one-row SELECT joined by UNION ALL, so rows A/x and B/y give
                ' "Select 'A' FLD_ID , 'x' VAL  union all select 'B' FLD_ID , 'y' VAL".
                For Each dr As DataRow In dt.Rows
                    If Not isFirst Then
                        sbSelect.Append(" union all select ")
                    End If
                    sbSelect.AppendFormat("'{0}' FLD_ID , '{1}' VAL ", EscapeLiteral(dr("FLD_ID").ToString.Trim), EscapeLiteral(dr("TEXT_VALUE").ToString.Trim))
                    isFirst = False
                Next
                ' A row is inserted only when no existing CDDCTO equals its FLD_ID, and INSERT
                ' lists no columns, so values fill the target's columns by position.
                sb.AppendFormat("USING ({0}) FLD_FUEN  ON (FLD_DEST.CDDCTO = FLD_FUEN.FLD_ID) WHEN NOT MATCHED THEN INSERT VALUES( FLD_FUEN.FLD_ID, FLD_FUEN.VAL); ", sbSelect.ToString)
                SqlHelper.ExecuteNonQuery(sb.ToString, ConnectionString)
            Catch ex As System.Exception
                Throw New System.Exception($"An error occured while get DocumentId. Message: {ex.Message}")
            End Try

        End Sub

        ''' <summary>
        ''' Doubles single quotes, so it's becomes it''s inside the quoted SQL literal.
        ''' </summary>
        Private Shared Function EscapeLiteral(ByVal value As String) As String
            Return value.Replace("'", "''")
        End Function
    End Class
End Namespace
