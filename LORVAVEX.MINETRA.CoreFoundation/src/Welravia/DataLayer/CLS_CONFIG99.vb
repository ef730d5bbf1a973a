' Reads, saves and partly updates one system configuration record in SQL Server and maps it to and
' from a CLS_WelraviaConfigurationInfo object. The read methods run a query through SqlHelper,
' take only the first returned row and pass it to a row-mapping overload that fills the info
' object. GetConfig reads from the instance's ConnectionString, and GetConfigDbMinetra reads from
' CONFIG_CORP's connection. Insert and Update build their command text at run time and declare SQL
' parameters to match. When SqlHelper offers a connection and transaction for the same connection
' string, they join it instead of opening their own. The remaining methods fetch image or logo
' bytes, or read and change single values with one helper call each.
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess

Namespace Welravia.DataLayer
    ''' <summary>
    ''' The only state an instance holds is ConnectionString, which is captured when the instance is
    ''' constructed, so an instance made before CONFIG is set keeps Nothing and every query method
    ''' that uses it will fail. GetConfigDbMinetra is the one read that ignores this property.
    ''' </summary>
    Public Class CLS_CONFIG99

#Region "Properties"

        ''' <summary>
        ''' Cadena de conexion a la BD
        ''' </summary>
        ''' <remarks>Se inicia el valor del nuevo modelo ENTITY si este es diferente de NULO</remarks>
        Public Property ConnectionString() As String = If(CONFIG IsNot Nothing, CONFIG.WelraviaConnectionString, Nothing)

#End Region


#Region "Public Methods"

        ''' <summary>
        ''' Obtiene la configuracion del sistema
        ''' </summary>
        Public Function GetConfig() As CLS_WelraviaConfigurationInfo
            Dim Table As DataTable
            Dim Config As CLS_WelraviaConfigurationInfo = Nothing
            Try
                ' Sql.GET_CONFIG is placed into the Sql.SELECT template, so the query has no
                ' filter and depends on row order for which record comes back.
                Table = SqlHelper.ExecuteDatatable(String.Format(Sql.SELECT, Sql.GET_CONFIG), ConnectionString)
                ' Only row 0 is mapped and any further rows are ignored. With no table or no rows,
                ' the method returns Nothing rather than throwing, so callers must check for
                ' Nothing.
                If Table IsNot Nothing AndAlso Table.Rows.Count > 0 Then
                    Config = GetConfig(Table.Rows(0))
                End If
            Catch ex As Exception
                ' The error is written to the console and then thrown again, so callers still get
                ' the failure after the local log line.
                Console.WriteLine("Error: " & ex.Message)
                Throw ex
            End Try
            Return Config
        End Function

        Public Function GetConfigDbMinetra() As CLS_WelraviaConfigurationInfo
            Dim Table As DataTable
            GetConfigDbMinetra = Nothing
            Try
                ' Both a missing CONFIG_CORP and a blank DbMinetraConnectionString lead to the
                ' Throw in the Else branch. Because that Throw sits inside the Try, the Catch
                ' below logs it and throws it on to the caller.
                If CONFIG_CORP IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(CONFIG_CORP.DbMinetraConnectionString) Then
                    ' The query text is the same as in GetConfig(). Only the target database
                    ' differs, because the connection string comes from CONFIG_CORP and not from
                    ' this instance's ConnectionString.
                    Table = SqlHelper.ExecuteDatatable(String.Format(Sql.SELECT, Sql.GET_CONFIG), CONFIG_CORP.DbMinetraConnectionString)
                    If Table IsNot Nothing AndAlso Table.Rows.Count > 0 Then
                        ' Row 0 is mapped with the overload that fills only the mail and proxy
                        ' fields and decrypts their passwords. If there are no rows, the result
                        ' stays Nothing.
                        GetConfigDbMinetra = GetConfigDbMinetra(Table.Rows(0))
                    End If
                Else
                    Throw New Exception("Configuración de conexión principal Nothing")
                End If
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene la configuracion del sistema de acuerdo al usuario
        ''' </summary>
        Public Function GetConfig(ByVal UserName As String) As CLS_WelraviaConfigurationInfo
            Dim Table As DataTable
            GetConfig = Nothing
            Try
                ' Si se pasa el usuario buscar sus parametros de configuración
                If Not String.IsNullOrEmpty(UserName) Then
                    ' Single quotes in the name are doubled before it is placed into the filter
                    ' text, so a name such as O'Neil becomes O''Neil inside the quoted literal. A
                    ' name that is only whitespace is not empty, so it still runs this filtered
                    ' query.
                    Table = SqlHelper.ExecuteDatatable(String.Format(Sql.SELECT_WHERE, Sql.GET_CONFIG, Sql.USER_NAME, UserName.Replace("'", "''")), ConnectionString)
                    ' A user that has its own row gets that row mapped. Otherwise, the Else branch
                    ' falls back to the unfiltered read.
                    If Table IsNot Nothing AndAlso Table.Rows.Count > 0 Then
                        GetConfig = GetConfig(Table.Rows(0))
                    Else
                        ' The fallback makes a second query through GetConfig(), so a user with no
                        ' row of their own gets the first row of the unfiltered select. If that
                        ' query also returns nothing, the result is Nothing.
                        GetConfig = GetConfig()
                    End If
                Else
                    ' When the name is Nothing or empty, no filtered query runs at all.
                    GetConfig = GetConfig()
                End If
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene la configuracion de Welravia de acuerdo a un registro de una tabla
        ''' </summary>
        ''' <param name="Row">Registro</param>
        Public Function GetConfig(ByVal Row As DataRow) As CLS_WelraviaConfigurationInfo
            GetConfig = Nothing
            Try
                ' This Throw is caught by the method's own Catch and rethrown with the generic
                ' read-failure prefix. Callers therefore see that prefix followed by this text.
                If Row Is Nothing Then Throw New Exception("No hay conexión a Welravia Principal")
                Dim Info As New CLS_WelraviaConfigurationInfo
                With Info
                    ' A null Id leaves the property at whatever default
                    ' CLS_WelraviaConfigurationInfo gives it. Any non-null value must convert to
                    ' Integer, or the whole mapping fails.
                    If Not IsDBNull(Row(Sql.CONFIG_ID)) Then .Id = CType(Row(Sql.CONFIG_ID), Integer)
                    ' ToString turns a DBNull into an empty string, so these text fields never
                    ' receive Nothing from a null column. Leading and trailing spaces are trimmed.
                    .ClientName = Row(Sql.CLIENTNAME).ToString.Trim
                    .ClientAddress = Row(Sql.CLIENTADDRESS).ToString.Trim
                    .RazonSocial = Row(Sql.RAZONSOCIAL).ToString.Trim
                    ' ImageName is assigned only when the trimmed text is not blank, so a null or
                    ' blank column keeps the object's own default instead of overwriting it with
                    ' an empty string.
                    If Row(Sql.IMAGENAME).ToString.Trim <> String.Empty Then .ImageName = Row(Sql.IMAGENAME).ToString.Trim
                    .SmtpServer = Row(Sql.SMTPSERVER).ToString.Trim
                    ' A null port maps to 0. Any other value goes through CInt, so a stored 25
                    ' becomes 25.
                    .SmtpPort = CInt(IIf(Not IsDBNull(Row(Sql.SMTPPORT)), Row(Sql.SMTPPORT), 0))
                    .SmtpLogin = Row(Sql.SMTPLOGIN).ToString.Trim
                    .SmtpPass = Row(Sql.SMTPPASS).ToString.Trim
                    ' SmtpSSL is True only when the column is not null and equals SI. A null
                    ' column or any other value gives False.
                    .SmtpSSL = Not IsDBNull(Row(Sql.SMTPSSL)) AndAlso Row(Sql.SMTPSSL) = SI
                    .AdministratorEmail = Row(Sql.ADMINISTRATOR_EMAIL).ToString.Trim
                    ' Unlike the flag columns compared with SI, backup notification counts as on
                    ' only when the stored value equals 1, and a null means off.
                    .BackupNotification = Not IsDBNull(Row(Sql.BACKUP_NOTIFICATION)) AndAlso Row(Sql.BACKUP_NOTIFICATION) = 1
                    .BackupNotificationDays = CInt(IIf(Not IsDBNull(Row(Sql.BACKUP_NOTIFICATION_DAYS)), Row(Sql.BACKUP_NOTIFICATION_DAYS), 0))
                    .BackupDirectory = Row(Sql.BACKUP_DIRECTORY).ToString.Trim
                    ' This column has no null check. A DBNull becomes an empty string, CInt
                    ' rejects it, and the whole read fails through the Catch. A stored "2" becomes
                    ' the enum member whose value is 2.
                    .BackupFrecuency = CType(CInt(Row(Sql.BACKUP_FRECUENCY).ToString.Trim), CLS_WelraviaConfigurationInfo.backupsFrecuency)
                    ' LogoFileName follows the same keep-the-default rule as ImageName when the
                    ' column is blank.
                    If Row(Sql.LOGO_FILENAME).ToString.Trim <> String.Empty Then .LogoFileName = Row(Sql.LOGO_FILENAME).ToString.Trim
                    .IsProxy = Not IsDBNull(Row(Sql.IS_PROXY)) AndAlso Row(Sql.IS_PROXY) = SI
                    .ProxyServer = Row(Sql.PROXY_SERVER).ToString.Trim
                    ' A null proxy port defaults to 80, whereas a null SMTP port above defaults to
                    ' 0.
                    .ProxyPort = CInt(IIf(Not IsDBNull(Row(Sql.PROXY_PORT)), Row(Sql.PROXY_PORT), 80))
                    .ProxyDomain = Row(Sql.PROXY_DOMAIN).ToString.Trim
                    .ProxyLogin = Row(Sql.PROXY_LOGIN).ToString.Trim
                    .ProxyPass = Row(Sql.PROXY_PASS).ToString.Trim
                    ' The column is read as trimmed text and assigned to OptionTypeId. Insert and
                    ' Update later send this property through an Int parameter.
                    .OptionTypeId = Row(Sql.OPTION_TYPE_NAME).ToString.Trim
                    ' Only these culture, theme and Bitacora columns are checked with
                    ' Columns.Contains, so rows from a query without them still map. Every other
                    ' column read here must be present, or indexing the row throws and the read
                    ' fails.
                    If Row.Table.Columns.Contains(Sql.CULTURE_FORMAT) Then
                        .CultureFormat = Row(Sql.CULTURE_FORMAT).ToString.Trim
                    End If
                    ' Theme is skipped both when the column is absent and when it is null, so the
                    ' object's default theme value survives either case.
                    If Row.Table.Columns.Contains(Sql.THEME) AndAlso Not IsDBNull(Row(Sql.THEME)) Then
                        .Theme = Row(Sql.THEME).ToString.Trim
                    End If
                    ' IsTraining follows the same rule as the other flags compared with SI: null
                    ' or any other value gives False.
                    .IsTraining = Not IsDBNull(Row(Sql.IS_TRAINING)) AndAlso Row(Sql.IS_TRAINING) = SI
                    ' A null project id leaves LastProductionProjectId at its default instead of
                    ' forcing 0.
                    If Not IsDBNull(Row(Sql.LAST_PRODUCTION_PROJECT_ID)) Then
                        .LastProductionProjectId = CInt(Row(Sql.LAST_PRODUCTION_PROJECT_ID))
                    End If
                    .UserName = Row(Sql.USER_NAME).ToString.Trim
                    ' BitacoraDays and BitacoraStorage stay at their defaults when absent or null.
                    ' Insert and Update include these columns only when the value is 0 or more, so
                    ' a negative default means the column is left out on save.
                    If Row.Table.Columns.Contains(Sql.BITACORADAYS) AndAlso Not IsDBNull(Row(Sql.BITACORADAYS)) Then
                        .BitacoraDays = CInt(Row(Sql.BITACORADAYS))
                    End If
                    If Row.Table.Columns.Contains(Sql.BITACORASTORAGE) AndAlso Not IsDBNull(Row(Sql.BITACORASTORAGE)) Then
                        .BitacoraStorage = CInt(Row(Sql.BITACORASTORAGE))
                    End If
                End With
                Return Info
            Catch defErr As Exception
                ' The caught exception is replaced by a new plain Exception that keeps only its
                ' message after the prefix. Its original type and inner exception are not passed
                ' on.
                Dim strMsg As String = $"No se pudo leer la Configuración del sistema. {defErr.Message}"
                Console.WriteLine(strMsg)
                Throw New Exception(strMsg)
            End Try
        End Function

        Public Function GetConfigDbMinetra(ByVal Row As DataRow) As CLS_WelraviaConfigurationInfo
            GetConfigDbMinetra = Nothing
            Try
                ' The same guard applies as in GetConfig(Row). A Nothing row is reported through
                ' the wrapped read-failure message.
                If Row Is Nothing Then Throw New Exception("No hay conexión a Welravia Principal")
                Dim Info As New CLS_WelraviaConfigurationInfo
                With Info
                    ' Only the id, SMTP, administrator email and proxy fields are mapped here.
                    ' Client, backup, logo, theme and training fields keep the defaults of a new
                    ' CLS_WelraviaConfigurationInfo.
                    If Not IsDBNull(Row(Sql.CONFIG_ID)) Then .Id = CType(Row(Sql.CONFIG_ID), Integer)
                    .SmtpServer = Row(Sql.SMTPSERVER).ToString.Trim
                    .SmtpPort = CInt(IIf(Not IsDBNull(Row(Sql.SMTPPORT)), Row(Sql.SMTPPORT), 0))
                    .SmtpLogin = Row(Sql.SMTPLOGIN).ToString.Trim
                    ' Here the stored SMTP password is passed through
                    ' CLS_Encryption.AES256_Decrypt, while GetConfig(Row) copies the same column
                    ' as plain trimmed text. A null or blank column leaves SmtpPass at its
                    ' default, and a decryption failure aborts the read through the Catch.
                    If Not String.IsNullOrWhiteSpace(Row(Sql.SMTPPASS).ToString) Then .SmtpPass = CLS_Encryption.AES256_Decrypt(Row(Sql.SMTPPASS).ToString.Trim)
                    .SmtpSSL = Not IsDBNull(Row(Sql.SMTPSSL)) AndAlso Row(Sql.SMTPSSL) = SI
                    .AdministratorEmail = Row(Sql.ADMINISTRATOR_EMAIL).ToString.Trim
                    .IsProxy = Not IsDBNull(Row(Sql.IS_PROXY)) AndAlso Row(Sql.IS_PROXY) = SI
                    .ProxyServer = Row(Sql.PROXY_SERVER).ToString.Trim
                    .ProxyPort = CInt(IIf(Not IsDBNull(Row(Sql.PROXY_PORT)), Row(Sql.PROXY_PORT), 80))
                    .ProxyDomain = Row(Sql.PROXY_DOMAIN).ToString.Trim
                    .ProxyLogin = Row(Sql.PROXY_LOGIN).ToString.Trim
                    ' The proxy password is decrypted the same way and only when non-blank, so a
                    ' missing proxy password never reaches AES256_Decrypt.
                    If Not String.IsNullOrWhiteSpace(Row(Sql.PROXY_PASS).ToString) Then .ProxyPass = CLS_Encryption.AES256_Decrypt(Row(Sql.PROXY_PASS).ToString.Trim)
                End With
                ' All other fields of the returned object remain as the constructor left them.
                Return Info
            Catch defErr As Exception
                Dim strMsg As String = $"No se pudo leer la Configuración del sistema. {defErr.Message}"
                Console.WriteLine(strMsg)
                Throw New Exception(strMsg)
            End Try
        End Function

        ''' <summary>
        ''' Inserta o actualiza la configuración del sistema
        ''' </summary>
        ''' <param name="ConfigurationInfo"></param>
        Public Function Insert(ByVal ConfigurationInfo As CLS_WelraviaConfigurationInfo) As Integer
            Dim Connection As SqlConnection = Nothing
            Dim Command As SqlCommand = Nothing
            ' Chk holds the connection and transaction pair borrowed from SqlHelper when one
            ' exists for this connection string.
            Dim Chk As Tuple(Of SqlConnection, SqlTransaction) = Nothing
            ' blnResultad becomes True only when a borrowed connection is used. The Finally block
            ' reads it to decide whether this method owns the connection and must close it.
            Dim blnResultad As Object
            blnResultad = False
            Insert = Nothing
            Try
                ' SqlHelper.CHKConnections must be non-Nothing before GetCHKConnections is asked.
                ' Even then, a Nothing result means no shared connection is registered for this
                ' string, and a private one is opened below.
                If SqlHelper.CHKConnections IsNot Nothing Then
                    Chk = SqlHelper.GetCHKConnections(ConnectionString)
                    If Chk IsNot Nothing Then
                        Dim ChkConnection As SqlConnection = Chk.Item1
                        Connection = ChkConnection
                        blnResultad = True
                    End If
                End If
                ' A private connection is opened only when none was borrowed, and in that case the
                ' Finally block closes and disposes it.
                If Connection Is Nothing Then
                    Connection = New SqlConnection(ConnectionString)
                    Connection.Open()
                End If
                Command = New SqlCommand
                With Command
                    .Connection = Connection
                    ' When a connection is borrowed, the command must enlist in the same
                    ' transaction, because SqlClient rejects a command on a connection that has a
                    ' pending transaction unless the command is assigned to it.
                    If Chk IsNot Nothing Then .Transaction = Chk.Item2
                    .CommandType = CommandType.Text
                    ' The Sql.INSERT template receives eight values. The first four are the
                    ' optional column fragments for image, logo, Bitacora days and Bitacora
                    ' storage, and the last four are the matching parameter fragments in the same
                    ' order. A missing value is passed as an empty string, so that column is left
                    ' out of the statement.
                    .CommandText = String.Format(Sql.INSERT, If(ConfigurationInfo.Image IsNot Nothing, Sql.HAY_IMAGEN, String.Empty), If(ConfigurationInfo.LogoFileData IsNot Nothing, Sql.HAY_LOGO, String.Empty), If(ConfigurationInfo.BitacoraDays >= 0, Sql.HAY_BITACORADAYS, String.Empty), If(ConfigurationInfo.BitacoraStorage >= 0, Sql.HAY_BITACORASTORAGE, String.Empty), If(ConfigurationInfo.Image IsNot Nothing, Sql.PARAMETER_IMAGE, String.Empty), If(ConfigurationInfo.LogoFileData IsNot Nothing, Sql.PARAMETER_LOGO, String.Empty), If(ConfigurationInfo.BitacoraDays >= 0, Sql.PARAMETER_BITACORADAYS, String.Empty), If(ConfigurationInfo.BitacoraStorage >= 0, Sql.PARAMETER_BITACORASTORAGE, String.Empty))
                    ' The constructor used here takes a name, type, size and source column. The
                    ' source column only matters to a data adapter, and the value is assigned
                    ' separately further down.
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_CLIENTNAME, SqlDbType.NVarChar, 150, Sql.CLIENTNAME))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_CLIENTADDRESS, SqlDbType.NVarChar, 150, Sql.CLIENTADDRESS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_RAZONSOCIAL, SqlDbType.NVarChar, 150, Sql.RAZONSOCIAL))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_IMAGENAME, SqlDbType.NVarChar, 150, Sql.IMAGENAME))
                    ' Image is declared only when the IMAGE fragment went into the command text.
                    ' The same condition guards the later value assignment, so the fragments,
                    ' declarations and assignments must change together.
                    If ConfigurationInfo.Image IsNot Nothing Then .Parameters.Add(New SqlParameter(Sql.PARAMETER_IMAGE, SqlDbType.VarBinary, Integer.MaxValue, Sql.IMAGE))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPSERVER, SqlDbType.NVarChar, 100, Sql.SMTPSERVER))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPPORT, SqlDbType.Int, 100, Sql.SMTPPORT))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPLOGIN, SqlDbType.NVarChar, 50, Sql.SMTPLOGIN))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPPASS, SqlDbType.NVarChar, 50, Sql.SMTPPASS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_ADMINISTRATOR_EMAIL, SqlDbType.NVarChar, 300, Sql.ADMINISTRATOR_EMAIL))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_NOTIFICATION, SqlDbType.Int, 100, Sql.BACKUP_NOTIFICATION))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_NOTIFICATION_DAYS, SqlDbType.Int, 100, Sql.BACKUP_NOTIFICATION_DAYS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_DIRECTORY, SqlDbType.NVarChar, 100, Sql.BACKUP_DIRECTORY))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_FRECUENCY, SqlDbType.Int, 100, Sql.BACKUP_FRECUENCY))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPSSL, SqlDbType.Bit, 100, Sql.SMTPSSL))
                    ' The logo parameter names are built by formatting Sql.PARAMETER_LOGO2 with
                    ' the column name. The value assignments below rebuild the same strings to
                    ' find these parameters, so both must use the same format.
                    .Parameters.Add(New SqlParameter(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_FILENAME), SqlDbType.NVarChar, 500, Sql.LOGO_FILENAME))
                    If ConfigurationInfo.LogoFileData IsNot Nothing Then .Parameters.Add(New SqlParameter(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_DATA), SqlDbType.VarBinary, Integer.MaxValue, Sql.LOGO_DATA))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_IS_PROXY, SqlDbType.Bit, 100, Sql.IS_PROXY))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_SERVER, SqlDbType.NVarChar, 100, Sql.PROXY_SERVER))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_PORT, SqlDbType.Int, 100, Sql.PROXY_PORT))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_DOMAIN, SqlDbType.NVarChar, 100, Sql.PROXY_DOMAIN))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_LOGIN, SqlDbType.NVarChar, 50, Sql.PROXY_LOGIN))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_PASS, SqlDbType.NVarChar, 50, Sql.PROXY_PASS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_IS_TRAINING, SqlDbType.Bit, 100, Sql.IS_TRAINING))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_LAST_PRODUCTION_PROJECT_ID, SqlDbType.Int, 100, Sql.LAST_PRODUCTION_PROJECT_ID))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_OPTION_TYPE, SqlDbType.Int, 100, Sql.OPTION_TYPE_NAME))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_USER_NAME, SqlDbType.NVarChar, 50, Sql.USER_NAME))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_CULTURE_FORMAT, SqlDbType.NVarChar, 50, Sql.CULTURE_FORMAT))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_THEME, SqlDbType.NVarChar, 100, Sql.THEME))
                    ' A value of 0 counts as present, so BitacoraDays = 0 is saved while -1 leaves
                    ' out both the fragment and the parameter.
                    If ConfigurationInfo.BitacoraDays >= 0 Then .Parameters.Add(New SqlParameter(Sql.PARAMETER_BITACORADAYS, SqlDbType.Int, 100, Sql.BITACORADAYS))
                    If ConfigurationInfo.BitacoraStorage >= 0 Then .Parameters.Add(New SqlParameter(Sql.PARAMETER_BITACORASTORAGE, SqlDbType.Int, 100, Sql.BITACORASTORAGE))
                    ' Values are set by looking up the parameter name. A lookup for a name that
                    ' was never added throws, so every assignment must match a declaration above
                    ' under the same condition.
                    .Parameters(Sql.PARAMETER_CLIENTNAME).Value = ConfigurationInfo.ClientName
                    .Parameters(Sql.PARAMETER_CLIENTADDRESS).Value = ConfigurationInfo.ClientAddress
                    .Parameters(Sql.PARAMETER_RAZONSOCIAL).Value = ConfigurationInfo.RazonSocial
                    .Parameters(Sql.PARAMETER_IMAGENAME).Value = ConfigurationInfo.ImageName
                    If ConfigurationInfo.Image IsNot Nothing Then .Parameters(Sql.PARAMETER_IMAGE).Value = ConfigurationInfo.Image
                    .Parameters(Sql.PARAMETER_SMTPSERVER).Value = ConfigurationInfo.SmtpServer
                    .Parameters(Sql.PARAMETER_SMTPPORT).Value = ConfigurationInfo.SmtpPort
                    .Parameters(Sql.PARAMETER_SMTPLOGIN).Value = ConfigurationInfo.SmtpLogin
                    .Parameters(Sql.PARAMETER_SMTPPASS).Value = ConfigurationInfo.SmtpPass
                    .Parameters(Sql.PARAMETER_ADMINISTRATOR_EMAIL).Value = ConfigurationInfo.AdministratorEmail
                    ' The Boolean is sent as 1 or 0 to match the Int parameter, which is the same
                    ' 1 that GetConfig(Row) tests when reading it back.
                    .Parameters(Sql.PARAMETER_BACKUP_NOTIFICATION).Value = IIf(ConfigurationInfo.BackupNotification, 1, 0)
                    .Parameters(Sql.PARAMETER_BACKUP_NOTIFICATION_DAYS).Value = ConfigurationInfo.BackupNotificationDays
                    .Parameters(Sql.PARAMETER_BACKUP_DIRECTORY).Value = ConfigurationInfo.BackupDirectory
                    ' BackupFrecuency is sent as its enum value through an Int parameter, which is
                    ' the reverse of the CInt-and-cast step when the row is read.
                    .Parameters(Sql.PARAMETER_BACKUP_FRECUENCY).Value = ConfigurationInfo.BackupFrecuency
                    .Parameters(Sql.PARAMETER_SMTPSSL).Value = ConfigurationInfo.SmtpSSL
                    .Parameters(Sql.PARAMETER_IS_PROXY).Value = ConfigurationInfo.IsProxy
                    .Parameters(Sql.PARAMETER_PROXY_SERVER).Value = ConfigurationInfo.ProxyServer
                    .Parameters(Sql.PARAMETER_PROXY_PORT).Value = ConfigurationInfo.ProxyPort
                    .Parameters(Sql.PARAMETER_PROXY_DOMAIN).Value = ConfigurationInfo.ProxyDomain
                    .Parameters(Sql.PARAMETER_PROXY_LOGIN).Value = ConfigurationInfo.ProxyLogin
                    .Parameters(Sql.PARAMETER_PROXY_PASS).Value = ConfigurationInfo.ProxyPass
                    .Parameters(Sql.PARAMETER_IS_TRAINING).Value = ConfigurationInfo.IsTraining
                    .Parameters(Sql.PARAMETER_LAST_PRODUCTION_PROJECT_ID).Value = ConfigurationInfo.LastProductionProjectId
                    .Parameters(Sql.PARAMETER_OPTION_TYPE).Value = ConfigurationInfo.OptionTypeId
                    .Parameters(Sql.PARAMETER_USER_NAME).Value = ConfigurationInfo.UserName
                    ' Insert passes CultureFormat unchanged, whereas Update replaces an empty
                    ' value with the default region.
                    .Parameters(Sql.PARAMETER_CULTURE_FORMAT).Value = ConfigurationInfo.CultureFormat
                    ' An empty or Nothing Theme is replaced with
                    ' CommonResources.eStruDefaultTheme, so the saved row always carries a theme
                    ' name.
                    If String.IsNullOrEmpty(ConfigurationInfo.Theme) Then
                        .Parameters(Sql.PARAMETER_THEME).Value = CommonResources.eStruDefaultTheme
                    Else
                        .Parameters(Sql.PARAMETER_THEME).Value = ConfigurationInfo.Theme
                    End If
                    .Parameters(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_FILENAME)).Value = ConfigurationInfo.LogoFileName
                    ' The logo bytes get a value only when LogoFileData is set, which mirrors the
                    ' conditional declaration earlier. The logo file name parameter is always
                    ' sent.
                    If ConfigurationInfo.LogoFileData IsNot Nothing Then .Parameters(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_DATA)).Value = ConfigurationInfo.LogoFileData
                    If ConfigurationInfo.BitacoraDays >= 0 Then .Parameters(Sql.PARAMETER_BITACORADAYS).Value = ConfigurationInfo.BitacoraDays
                    If ConfigurationInfo.BitacoraStorage >= 0 Then .Parameters(Sql.PARAMETER_BITACORASTORAGE).Value = ConfigurationInfo.BitacoraStorage
                    ' The second statement of the batch sets the optional columns of the same row,
                    ' so the count of rows affected holds that row twice.
                    Insert = If(.ExecuteNonQuery() > 0, 1, 0)
                End With
            Catch defErr As Exception
                ' As in the read methods, the error is rethrown as a new plain Exception that
                ' carries only the original message after the prefix.
                Throw New Exception(String.Format("Error al modificar o crear configuración del sistema. {0}", defErr.Message))
            Finally
                ' A borrowed connection and its transaction stay open for whoever registered them
                ' with SqlHelper. In that case the command is not disposed here either.
                If Not blnResultad Then
                    Connection?.Close()
                    Command?.Dispose()
                    Connection?.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Actualiza la configuración del sistema
        ''' </summary>
        ''' <param name="ConfigurationInfo"></param>
        Public Function Update(ByVal ConfigurationInfo As CLS_WelraviaConfigurationInfo) As Integer
            Dim Connection As SqlConnection = Nothing
            Dim Command As SqlCommand = Nothing
            ' The connection handling below follows the same pattern as Insert: borrow the
            ' registered connection and transaction when available, otherwise open and later close
            ' a private connection.
            Dim Chk As Tuple(Of SqlConnection, SqlTransaction) = Nothing
            Dim blnResultad As Object
            blnResultad = False
            Update = Nothing
            Try
                If SqlHelper.CHKConnections IsNot Nothing Then
                    Chk = SqlHelper.GetCHKConnections(ConnectionString)
                    If Chk IsNot Nothing Then
                        Dim ChkConnection As SqlConnection = Chk.Item1
                        Connection = ChkConnection
                        ' Marking the connection as borrowed keeps the Finally block from closing
                        ' a connection whose transaction belongs to another caller.
                        blnResultad = True
                    End If
                End If
                If Connection Is Nothing Then
                    Connection = New SqlConnection(ConnectionString)
                    Connection.Open()
                End If
                Command = New SqlCommand
                With Command
                    .Connection = Connection
                    If Chk IsNot Nothing Then .Transaction = Chk.Item2
                    .CommandType = CommandType.Text
                    ' The Sql.UPDATE template receives the same four optional column fragments as
                    ' Insert, followed by ConfigurationInfo.Id, which is formatted directly into
                    ' the text. The row to update is therefore chosen by text, not by a parameter.
                    .CommandText = String.Format(Sql.UPDATE, If(ConfigurationInfo.Image IsNot Nothing, Sql.HAY_IMAGEN, String.Empty), If(ConfigurationInfo.LogoFileData IsNot Nothing, Sql.HAY_LOGO, String.Empty), If(ConfigurationInfo.BitacoraDays >= 0, Sql.HAY_BITACORADAYS, String.Empty), If(ConfigurationInfo.BitacoraStorage >= 0, Sql.HAY_BITACORASTORAGE, String.Empty), ConfigurationInfo.Id)
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_CLIENTNAME, SqlDbType.NVarChar, 150, Sql.CLIENTNAME))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_CLIENTADDRESS, SqlDbType.NVarChar, 150, Sql.CLIENTADDRESS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_RAZONSOCIAL, SqlDbType.NVarChar, 150, Sql.RAZONSOCIAL))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_IMAGENAME, SqlDbType.NVarChar, 150, Sql.IMAGENAME))
                    ' The optional image, logo and Bitacora parameters follow the same rule as in
                    ' Insert: each is declared and valued only when its fragment was added to the
                    ' command text.
                    If ConfigurationInfo.Image IsNot Nothing Then .Parameters.Add(New SqlParameter(Sql.PARAMETER_IMAGE, SqlDbType.VarBinary, Integer.MaxValue, Sql.IMAGE))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPSERVER, SqlDbType.NVarChar, 100, Sql.SMTPSERVER))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPPORT, SqlDbType.Int, 100, Sql.SMTPPORT))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPLOGIN, SqlDbType.NVarChar, 50, Sql.SMTPLOGIN))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPPASS, SqlDbType.NVarChar, 50, Sql.SMTPPASS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_ADMINISTRATOR_EMAIL, SqlDbType.NVarChar, 300, Sql.ADMINISTRATOR_EMAIL))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_NOTIFICATION, SqlDbType.Int, 100, Sql.BACKUP_NOTIFICATION))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_NOTIFICATION_DAYS, SqlDbType.Int, 100, Sql.BACKUP_NOTIFICATION_DAYS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_DIRECTORY, SqlDbType.NVarChar, 100, Sql.BACKUP_DIRECTORY))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_BACKUP_FRECUENCY, SqlDbType.Int, 100, Sql.BACKUP_FRECUENCY))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_SMTPSSL, SqlDbType.Bit, 100, Sql.SMTPSSL))
                    .Parameters.Add(New SqlParameter(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_FILENAME), SqlDbType.NVarChar, 500, Sql.LOGO_FILENAME))
                    If ConfigurationInfo.LogoFileData IsNot Nothing Then .Parameters.Add(New SqlParameter(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_DATA), SqlDbType.VarBinary, Integer.MaxValue, Sql.LOGO_DATA))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_IS_PROXY, SqlDbType.Bit, 100, Sql.IS_PROXY))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_SERVER, SqlDbType.NVarChar, 100, Sql.PROXY_SERVER))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_PORT, SqlDbType.Int, 100, Sql.PROXY_PORT))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_DOMAIN, SqlDbType.NVarChar, 100, Sql.PROXY_DOMAIN))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_LOGIN, SqlDbType.NVarChar, 50, Sql.PROXY_LOGIN))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_PROXY_PASS, SqlDbType.NVarChar, 50, Sql.PROXY_PASS))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_IS_TRAINING, SqlDbType.Bit, 100, Sql.IS_TRAINING))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_LAST_PRODUCTION_PROJECT_ID, SqlDbType.Int, 100, Sql.LAST_PRODUCTION_PROJECT_ID))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_OPTION_TYPE, SqlDbType.Int, 100, Sql.OPTION_TYPE_NAME))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_USER_NAME, SqlDbType.NVarChar, 50, Sql.USER_NAME))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_CULTURE_FORMAT, SqlDbType.NVarChar, 50, Sql.CULTURE_FORMAT))
                    .Parameters.Add(New SqlParameter(Sql.PARAMETER_THEME, SqlDbType.NVarChar, 100, Sql.THEME))
                    ' The Bitacora parameters are declared only for values of 0 or more, the same
                    ' test used when the template fragments were chosen above.
                    If ConfigurationInfo.BitacoraDays >= 0 Then .Parameters.Add(New SqlParameter(Sql.PARAMETER_BITACORADAYS, SqlDbType.Int, 100, Sql.BITACORADAYS))
                    If ConfigurationInfo.BitacoraStorage >= 0 Then .Parameters.Add(New SqlParameter(Sql.PARAMETER_BITACORASTORAGE, SqlDbType.Int, 100, Sql.BITACORASTORAGE))
                    ' Values are assigned by looking up the parameter name, so each conditional
                    ' assignment must use the same test as its declaration.
                    .Parameters(Sql.PARAMETER_CLIENTNAME).Value = ConfigurationInfo.ClientName
                    .Parameters(Sql.PARAMETER_CLIENTADDRESS).Value = ConfigurationInfo.ClientAddress
                    .Parameters(Sql.PARAMETER_RAZONSOCIAL).Value = ConfigurationInfo.RazonSocial
                    .Parameters(Sql.PARAMETER_IMAGENAME).Value = ConfigurationInfo.ImageName
                    If ConfigurationInfo.Image IsNot Nothing Then .Parameters(Sql.PARAMETER_IMAGE).Value = ConfigurationInfo.Image
                    .Parameters(Sql.PARAMETER_SMTPSERVER).Value = ConfigurationInfo.SmtpServer
                    .Parameters(Sql.PARAMETER_SMTPPORT).Value = ConfigurationInfo.SmtpPort
                    .Parameters(Sql.PARAMETER_SMTPLOGIN).Value = ConfigurationInfo.SmtpLogin
                    .Parameters(Sql.PARAMETER_SMTPPASS).Value = ConfigurationInfo.SmtpPass
                    .Parameters(Sql.PARAMETER_ADMINISTRATOR_EMAIL).Value = ConfigurationInfo.AdministratorEmail
                    .Parameters(Sql.PARAMETER_BACKUP_NOTIFICATION).Value = IIf(ConfigurationInfo.BackupNotification, 1, 0)
                    .Parameters(Sql.PARAMETER_BACKUP_NOTIFICATION_DAYS).Value = ConfigurationInfo.BackupNotificationDays
                    .Parameters(Sql.PARAMETER_BACKUP_DIRECTORY).Value = ConfigurationInfo.BackupDirectory
                    .Parameters(Sql.PARAMETER_BACKUP_FRECUENCY).Value = ConfigurationInfo.BackupFrecuency
                    .Parameters(Sql.PARAMETER_SMTPSSL).Value = ConfigurationInfo.SmtpSSL
                    .Parameters(Sql.PARAMETER_IS_PROXY).Value = ConfigurationInfo.IsProxy
                    .Parameters(Sql.PARAMETER_PROXY_SERVER).Value = ConfigurationInfo.ProxyServer
                    .Parameters(Sql.PARAMETER_PROXY_PORT).Value = ConfigurationInfo.ProxyPort
                    .Parameters(Sql.PARAMETER_PROXY_DOMAIN).Value = ConfigurationInfo.ProxyDomain
                    .Parameters(Sql.PARAMETER_PROXY_LOGIN).Value = ConfigurationInfo.ProxyLogin
                    .Parameters(Sql.PARAMETER_PROXY_PASS).Value = ConfigurationInfo.ProxyPass
                    .Parameters(Sql.PARAMETER_IS_TRAINING).Value = ConfigurationInfo.IsTraining
                    .Parameters(Sql.PARAMETER_LAST_PRODUCTION_PROJECT_ID).Value = ConfigurationInfo.LastProductionProjectId
                    .Parameters(Sql.PARAMETER_OPTION_TYPE).Value = ConfigurationInfo.OptionTypeId
                    .Parameters(Sql.PARAMETER_USER_NAME).Value = ConfigurationInfo.UserName
                    ' An empty CultureFormat is replaced with CommonResources.eStruDefaultRegion
                    ' here, a substitution Insert does not make.
                    If String.IsNullOrEmpty(ConfigurationInfo.CultureFormat) Then
                        .Parameters(Sql.PARAMETER_CULTURE_FORMAT).Value = CommonResources.eStruDefaultRegion
                    Else
                        .Parameters(Sql.PARAMETER_CULTURE_FORMAT).Value = ConfigurationInfo.CultureFormat
                    End If
                    ' An empty Theme is replaced with CommonResources.eStruDefaultTheme, the same
                    ' default Insert uses.
                    If String.IsNullOrEmpty(ConfigurationInfo.Theme) Then
                        .Parameters(Sql.PARAMETER_THEME).Value = CommonResources.eStruDefaultTheme
                    Else
                        .Parameters(Sql.PARAMETER_THEME).Value = ConfigurationInfo.Theme
                    End If
                    .Parameters(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_FILENAME)).Value = ConfigurationInfo.LogoFileName
                    If ConfigurationInfo.LogoFileData IsNot Nothing Then .Parameters(String.Format(Sql.PARAMETER_LOGO2, Sql.LOGO_DATA)).Value = ConfigurationInfo.LogoFileData
                    If ConfigurationInfo.BitacoraDays >= 0 Then .Parameters(Sql.PARAMETER_BITACORADAYS).Value = ConfigurationInfo.BitacoraDays
                    If ConfigurationInfo.BitacoraStorage >= 0 Then .Parameters(Sql.PARAMETER_BITACORASTORAGE).Value = ConfigurationInfo.BitacoraStorage
                    ' Unlike Insert, the raw affected-row count from ExecuteNonQuery is returned
                    ' as it is.
                    Update = .ExecuteNonQuery()
                End With
            Catch defErr As Exception
                ' The message prefix is the same as Insert's, so callers cannot tell from the text
                ' which of the two methods failed.
                Throw New Exception(String.Format("Error al modificar o crear configuración del sistema. {0}", defErr.Message))
            Finally
                ' A borrowed connection is left open, as in Insert.
                If Not blnResultad Then
                    Connection?.Close()
                    Command?.Dispose()
                    Connection?.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Obtiene el archivo binario de la imágen que se despliega en el Menu Principal
        ''' </summary>
        Public Function GetImageData() As Byte()
            Dim Table As DataTable
            GetImageData = Nothing
            Try
                ' Sql.SELECT_IMAGE_DATA is used as it stands, with no formatting and no filter.
                Table = SqlHelper.ExecuteDatatable(Sql.SELECT_IMAGE_DATA, ConnectionString)
                ' Nothing is returned when there is no table, no row, or a null IMAGE value in row
                ' 0. A non-null value is cast straight to a byte array.
                If Table IsNot Nothing AndAlso Table.Rows.Count > 0 AndAlso Not IsDBNull(Table.Rows(0).Item(Sql.IMAGE)) Then
                    GetImageData = CType(Table.Rows(0).Item(Sql.IMAGE), Byte())
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("Error: {0}", ex.Message))
                ' As in GetConfig, the error is logged to the console and the caught exception is
                ' thrown again.
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene el archivo binario del logo de la empresa que se despliega en el Menu Principal y en los reportes PDF exportados
        ''' </summary>
        Public Function GetLogoFileData() As Byte()
            Dim Table As DataTable
            GetLogoFileData = Nothing
            Try
                ' The same select template is reused for other columns by formatting in the column
                ' name. Here it is Sql.LOGO_DATA, and the same name is read back from the row
                ' below.
                Table = SqlHelper.ExecuteDatatable(String.Format(Sql.SELECT_IMAGE_DATA2, Sql.LOGO_DATA), ConnectionString)
                ' A missing row or a null logo column gives Nothing, which callers must treat as
                ' no logo.
                If Table IsNot Nothing AndAlso Table.Rows.Count > 0 AndAlso Not IsDBNull(Table.Rows(0).Item(Sql.LOGO_DATA)) Then
                    GetLogoFileData = CType(Table.Rows(0).Item(Sql.LOGO_DATA), Byte())
                End If
            Catch ex As Exception
                Dim strMsg As String = String.Format("Error: {0}", ex.Message)
                Console.WriteLine(strMsg)
                ' Unlike GetImageData, the error is rethrown as a new Exception whose message
                ' carries the "Error: " prefix.
                Throw New Exception(strMsg)
            End Try
        End Function

        ''' <summary>
        ''' Actualiza el Id del último proyecto de Producción modificado antes de iniciar el Modo de Entrenamiento 
        ''' </summary>
        ''' <param name="LastProductionProjectId">Id del último proyecto de Producción modificado antes de iniciar el Modo de Entrenamiento</param>
        Public Function UpdateTrainingProject(ByVal LastProductionProjectId As Integer) As Boolean
            Dim strCommand As String = Sql.UPDATE_TRAINING_RPOJECT
            ' The project id is formatted into the command text. Being an Integer, it can only add
            ' digits and a sign.
            strCommand = String.Format(strCommand, LastProductionProjectId)
            ' This runs outside the shared-transaction pattern of Insert and Update. The command
            ' has no Try, so any failure reaches the caller unwrapped.
            Dim intRowsAffected As Integer = SqlHelper.ExecuteNonQuery(strCommand, ConnectionString)
            ' The result is True when at least one row changed. A call that matches no row returns
            ' False without throwing.
            Return intRowsAffected > 0
        End Function

        ''' <summary>
        ''' Obtiene el tipo de BD Welravia que se inicio 0: Minetra BD / 1: Objetos BD
        ''' </summary>
        Public Function GetOptionType() As Integer
            Try
                ' CInt converts whatever ExecuteScalar returns. A Nothing result becomes 0, while
                ' a DBNull or non-numeric value throws and is rethrown as a plain Exception.
                Return CInt(SqlHelper.ExecuteScalar(Sql.SELECT_OPTION_TYPE, ConnectionString))
            Catch ex As Exception
                Dim msg As String = ex.Message
                Console.WriteLine(String.Format("Error: {0}", msg))
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Actualiza el tipo de BD Welravia que se inicio 0: Minetra BD / 1: Objetos BD
        ''' </summary>
        ''' <returns>Retorna el nuevo valor de la opcion de inicio </returns>
        Public Function UpdateOptionTypeId() As Integer
            Try
                ' The change is made through ExecuteScalar, so the returned number is whatever the
                ' command itself selects after making the change, converted with CInt in the same
                ' way as GetOptionType.
                Return CInt(SqlHelper.ExecuteScalar(Sql.UPDATE_OPTION_TYPE, ConnectionString))
            Catch ex As Exception
                Dim msg As String = ex.Message
                Console.WriteLine(String.Format("Error: {0}", msg))
                Throw New Exception(msg)
            End Try
        End Function

#End Region

    End Class
End Namespace
