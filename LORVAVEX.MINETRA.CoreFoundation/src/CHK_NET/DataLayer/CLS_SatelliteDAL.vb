' Reads and writes the SatelliteProgram table, which keeps one row per program code with an
' encrypted serial key and expiration date and, where those columns exist, an encrypted
' verification date and license flag. Queries return DataTables, and GetSatellite(Row) turns each
' row into a CLS_SatelliteInfo, decrypting fields and filling defaults for missing ones. The
' register methods delete the code's row and insert a new one in a single batch, also adding a
' HardwareSerial row, while UpdateSatellite rewrites the dates and flag in place. Dates are stored
' as encrypted text in yyyy-MM-dd H:mm:ss form, and the reader accepts them only if IsDate does,
' so writers and reader must keep that format in step. Instance calls use ConnectionString,
' GetSatellites(String) uses its argument, and GetSatellites() and GetColumns read the global
' system connection string.
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace CHK_NET.DataLayer
    Public Class CLS_SatelliteDAL
        Private _mstring_connectionstring As String
        Public Property ConnectionString() As String
            Get
                Return _mstring_connectionstring
            End Get
            Set(ByVal value As String)
                _mstring_connectionstring = value
            End Set
        End Property
        Public Sub New()
            ' ConnectionString stays Nothing when the global config is missing or its string is
            ' empty, so callers must set it before any query that uses it.
            If [GLOBAL].CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End Sub
        ''' <summary>
        ''' Returns Nothing for a null row. The row must contain SP_ProgramCode, SP_SerialKey,
        ''' sp_creationdate, sp_isactive and SP_ExpirationDate. SP_version, SP_VerificationDate and
        ''' SP_LicenseEnabled are optional and checked with Columns.Contains, so tables without them
        ''' still load.
        ''' </summary>
        Public Function GetSatellite(ByVal Row As DataRow) As CLS_SatelliteInfo
            If Row IsNot Nothing Then
                Dim Oret_CLS_SatelliteInfo As New CLS_SatelliteInfo
                With Oret_CLS_SatelliteInfo
                    .ProgramCode = Row("SP_ProgramCode").ToString.Trim
                    .SerialKey = CLS_Encryption.Decrypt(Row("SP_SerialKey").ToString.Trim)
                    ' DBNull cells are skipped, so the object keeps its default values for
                    ' creation date and active flag.
                    If Not IsDBNull(Row("sp_creationdate")) Then .CreationDate = Row("sp_creationdate")
                    If Not IsDBNull(Row("sp_isactive")) Then .IsActive = Row("sp_isactive")
                    ' The expiration is stored encrypted; after decryption, blank or unparsable
                    ' text falls back to one month after creation.
                    Dim my_str_expirationdate As String = CLS_Encryption.Decrypt(Row("SP_ExpirationDate").ToString.Trim)
                    If String.IsNullOrEmpty(my_str_expirationdate) = False AndAlso IsDate(my_str_expirationdate) Then
                        .ExpirationDate = my_str_expirationdate
                    Else
                        ' This relies on CreationDate being set above first. AddMonths clamps the
                        ' day, so a creation on the 31st gives the 30th when the next month has
                        ' only 30 days.
                        .ExpirationDate = (.CreationDate.AddMonths(1))
                    End If
                    If Row.Table.Columns.Contains("SP_version") AndAlso IsDBNull(Row("SP_version")) = False Then .Version = Row("SP_version").ToString
                    ' A DBNull cell turns into an empty string through ToString, so blank and null
                    ' cells are both skipped before decryption.
                    If Row.Table.Columns.Contains("SP_VerificationDate") AndAlso Not String.IsNullOrWhiteSpace(Row("SP_VerificationDate").ToString.Trim) Then
                        Dim my_str_verificationdate As String = CLS_Encryption.Decrypt(Row("SP_VerificationDate").ToString.Trim)
                        If String.IsNullOrWhiteSpace(my_str_verificationdate) = False AndAlso IsDate(my_str_verificationdate) Then .VerificationDate = my_str_verificationdate
                    End If
                    ' A missing column or blank cell means enabled, and a stored value means
                    ' enabled only if it decrypts to "S". Any other value, such as the "N" written
                    ' by UpdateSatellite, leaves the property at its default.
                    If Row.Table.Columns.Contains("SP_LicenseEnabled") Then
                        If Not String.IsNullOrWhiteSpace(Row("SP_LicenseEnabled").ToString.Trim) Then
                            Dim my_str_licenseenabled As String = CLS_Encryption.Decrypt(Row("SP_LicenseEnabled").ToString.Trim)
                            If my_str_licenseenabled = "S" Then .LicenseEnabled = True
                        Else
                            .LicenseEnabled = True
                        End If
                    Else
                        .LicenseEnabled = True
                    End If
                End With
                Return Oret_CLS_SatelliteInfo
            End If
            Return Nothing
        End Function
        Public Function GetSatellite(ByVal ProgramCode As String) As CLS_SatelliteInfo
            Dim Oret_CLS_SatelliteInfo As CLS_SatelliteInfo = Nothing
            ' A null code is sent as an empty string. When several rows match, only the first is
            ' used, and Nothing comes back when none match.
            Dim my_datatable_satellites As DataTable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select * from Satelliteprogram where SP_programcode='{0}'", Funciones.sqlEscape(If(ProgramCode, ""))), ConnectionString)
            If my_datatable_satellites IsNot Nothing AndAlso my_datatable_satellites.Rows.Count > 0 Then
                Oret_CLS_SatelliteInfo = GetSatellite(my_datatable_satellites.Rows(0))
            End If
            Return Oret_CLS_SatelliteInfo
        End Function
        Public Function GetSatellites() As List(Of CLS_SatelliteInfo)
            ' This overload reads the global system connection string at call time, not the
            ' instance ConnectionString.
            Dim my_datatable_data As DataTable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("select * from Satelliteprogram ", [GLOBAL].CONFIG.SystemConnectionString)
            Dim Oret_List_CLS_SatelliteInfo As New List(Of CLS_SatelliteInfo)
            If my_datatable_data IsNot Nothing AndAlso my_datatable_data.Rows.Count > 0 Then
                For Each Row As DataRow In my_datatable_data.Rows
                    ' Each row goes through the row mapper, and the list is returned empty rather
                    ' than Nothing when the table has no rows.
                    Oret_List_CLS_SatelliteInfo.Add(GetSatellite(Row))
                Next
            End If
            Return Oret_List_CLS_SatelliteInfo
        End Function
        Public Function GetSatellites(ByVal ConnectionString As String) As List(Of CLS_SatelliteInfo)
            Dim my_datatable_data As DataTable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("select * from Satelliteprogram ", ConnectionString)
            Dim Oret_List_CLS_SatelliteInfo As New List(Of CLS_SatelliteInfo)
            If my_datatable_data IsNot Nothing AndAlso my_datatable_data.Rows.Count > 0 Then
                For Each Row As DataRow In my_datatable_data.Rows
                    Oret_List_CLS_SatelliteInfo.Add(GetSatellite(Row))
                Next
            End If
            Return Oret_List_CLS_SatelliteInfo
        End Function
        Public Function RegisterSatellite(ByVal ProgramCode As String, ByVal Version As String) As Boolean
            ' A null or empty code throws before any SQL is sent.
            If String.IsNullOrEmpty(ProgramCode) Then Throw New Exception("PROGRAM CODE IS REQUIRED")
            Dim sql As New System.Text.StringBuilder
            ' The delete and inserts go out as one batch through a single ExecuteNonQuery.
            ' Deleting first replaces any existing registration, so a code keeps one
            ' SatelliteProgram row.
            sql.AppendLine(String.Format("delete FROM SatelliteProgram WHERE SP_ProgramCode = '{0}'", Funciones.sqlEscape(ProgramCode)))
            sql.AppendLine("insert into SatelliteProgram(SP_ProgramCode,")
            sql.AppendLine("SP_ExpirationDate,SP_version) values(")
            ' The expiration is set to now plus one month and encrypted in the same format
            ' GetSatellite parses. No serial key is inserted, so the reader decrypts an empty cell
            ' for it.
            sql.AppendLine(String.Format("'{0}','{1}','{2}'", Funciones.sqlEscape(ProgramCode), CLS_Encryption.Encrypt(Format(Now.AddMonths(1), "yyyy-MM-dd H:mm:ss")), Funciones.sqlEscape(If(Version, ""))))
            sql.AppendLine(");")
            sql.AppendLine("insert into HardwareSerial(HS_ProgramCode,HS_serialkey) values(")
            sql.AppendLine(String.Format("'{0}','{1}')", Funciones.sqlEscape(ProgramCode), Funciones.sqlEscape(If(Version, ""))))
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(sql.ToString(), ConnectionString)
            ' Nothing is checked after the batch; the method returns True once ExecuteNonQuery
            ' returns.
            Return True
        End Function
        Public Function RegisterSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            If String.IsNullOrEmpty(ProgramCode) Then Throw New Exception("PROGRAM CODE IS REQUIRED")
            If String.IsNullOrEmpty(SerialKey) Then Throw New Exception("SERIAL KEY IS REQUIRED")
            ' A fixed far-future expiration is used for keys registered without one, so they do
            ' not lapse in practice.
            Dim my_datetime_expirationdate As New DateTime(2999, 12, 12)
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine(String.Format("delete FROM SatelliteProgram WHERE SP_ProgramCode = '{0}'", Funciones.sqlEscape(ProgramCode)))
            sql.AppendLine("insert into SatelliteProgram(SP_ProgramCode,")
            sql.AppendLine("SP_SerialKey,SP_ExpirationDate) values(")
            ' The serial key is encrypted and then escaped, because the ciphertext goes inside
            ' quoted SQL.
            sql.AppendLine(String.Format("'{0}', '{1}', '{2}'", Funciones.sqlEscape(ProgramCode), Funciones.sqlEscape(CLS_Encryption.Encrypt(SerialKey)), CLS_Encryption.Encrypt(Format(my_datetime_expirationdate, "yyyy-MM-dd H:mm:ss"))))
            sql.AppendLine(");")
            sql.AppendLine("insert into HardwareSerial(HS_ProgramCode,HS_serialkey) values(")
            ' Placeholder {2} puts the program code first and {0} puts the encrypted key second,
            ' in column order.
            sql.AppendLine(String.Format("'{2}','{0}')", Funciones.sqlEscape(CLS_Encryption.Encrypt(SerialKey)), CLS_Encryption.Encrypt(Format(my_datetime_expirationdate, "yyyy-MM-dd H:mm:ss")), Funciones.sqlEscape(ProgramCode)))
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(sql.ToString(), ConnectionString)
            Return True
        End Function
        ''' <summary>
        ''' Same batch as the overload above, except that the caller chooses the expiration.
        ''' </summary>
        Public Function RegisterSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String, ByVal ExpirationDate As Date) As Boolean
            If String.IsNullOrEmpty(ProgramCode) Then Throw New Exception("PROGRAM CODE IS REQUIRED")
            If String.IsNullOrEmpty(SerialKey) Then Throw New Exception("SERIAL KEY IS REQUIRED")
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine(String.Format("delete FROM SatelliteProgram WHERE SP_ProgramCode = '{0}'", Funciones.sqlEscape(ProgramCode)))
            sql.AppendLine("insert into SatelliteProgram(SP_ProgramCode,")
            sql.AppendLine("SP_SerialKey,SP_ExpirationDate) values(")
            sql.AppendLine(String.Format("'{0}', '{1}', '{2}'", Funciones.sqlEscape(ProgramCode), Funciones.sqlEscape(CLS_Encryption.Encrypt(SerialKey)), CLS_Encryption.Encrypt(Format(ExpirationDate, "yyyy-MM-dd H:mm:ss"))))
            sql.AppendLine(");")
            sql.AppendLine("insert into HardwareSerial(HS_ProgramCode,HS_serialkey) values(")
            sql.AppendLine(String.Format("'{2}','{0}')", Funciones.sqlEscape(CLS_Encryption.Encrypt(SerialKey)), CLS_Encryption.Encrypt(Format(ExpirationDate, "yyyy-MM-dd H:mm:ss")), Funciones.sqlEscape(ProgramCode)))
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(sql.ToString(), ConnectionString)
            Return True
        End Function
        Public Function UnRegisterSatellite(ByVal ProgramCode As String) As Boolean
            ' Only SatelliteProgram rows are deleted, and HardwareSerial rows for the code stay.
            Dim sql = String.Format("DELETE FROM SatelliteProgram WHERE {0}='{1}'", "SP_ProgramCode", Funciones.sqlEscape(If(ProgramCode, "")))
            Dim my_int_rows_affected = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(sql, ConnectionString)
            Return True
        End Function
        Public Function UpdateSatellite(ByVal ProgramCode As String, ByVal ExpirationDate As Date, ByVal VerificationDate As Date, ByVal LicenseEnabled As Boolean) As Integer
            ' The schema is read first so that tables without the optional columns still update.
            ' GetColumns reads it through the global connection string.
            Dim my_arraylist_columns = Me.GetColumns
            Dim sql_update_satellites As New Text.StringBuilder("UPDATE SatelliteProgram SET ")
            sql_update_satellites.AppendFormat("{0}='{1}'", "SP_ExpirationDate", LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.Encrypt(ExpirationDate.ToString("yyyy-MM-dd H:mm:ss")))
            If my_arraylist_columns.Contains("SP_VerificationDate") Then sql_update_satellites.AppendFormat(",{0}='{1}'", "SP_VerificationDate", LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.Encrypt(VerificationDate.ToString("yyyy-MM-dd H:mm:ss")))
            ' "S" or "N" is stored encrypted, and the reader treats only "S" as enabled.
            If my_arraylist_columns.Contains("SP_LicenseEnabled") Then sql_update_satellites.AppendFormat(",{0}='{1}'", "SP_LicenseEnabled", LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.Encrypt(If(LicenseEnabled, "S", "N")))
            sql_update_satellites.AppendFormat(" WHERE {0}='{1}'", "SP_ProgramCode", Funciones.sqlEscape(If(ProgramCode, "")))
            ' Returns the number of rows affected, which is 0 when the code has no row; no row is
            ' inserted in that case.
            Return LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(sql_update_satellites.ToString, ConnectionString)
        End Function
        Public Function GetColumns() As List(Of String)
            Try
                ' The always-false filter returns no rows, but Fill still builds the columns,
                ' giving the schema without data.
                Dim sql_get_columns As New System.Text.StringBuilder("select * from SatelliteProgram where 1=2")
                Dim my_datatable_columns As DataTable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sql_get_columns.ToString, [GLOBAL].CONFIG.SystemConnectionString)
                Dim Oret_arraylist_columns As New List(Of String)
                For Each Column As DataColumn In my_datatable_columns.Columns
                    Oret_arraylist_columns.Add(Column.ColumnName)
                Next
                Return Oret_arraylist_columns
            Catch ex As Exception
                ' Only the original message is carried into the new exception, behind a fixed
                ' prefix.
                Throw New Exception(String.Format("GET COLUMNS NAMES: {0}", ex.Message))
            End Try
        End Function
    End Class
End Namespace
