Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer.InternalBooks

    ''' <summary>
    ''' Data access for the eSchedulesConfig book. It reads, inserts, updates and marks-deleted
    ''' configuration rows, and uses a loaded configuration to query the appointment, status, label
    ''' and resource tables it names. Every query first resolves a physical table name through
    ''' CLS_MAESTRA.GetHeaderTableName and throws when that name is blank. All methods share the
    ''' single ConnectionString property. Every failure is rethrown as a new Exception carrying only
    ''' the wrapped message, so the original stack trace is not attached.
    ''' </summary>
    Public Class CLS_eSchedulesConfig_DAL

        ''' <summary>
        ''' Book key used in two ways: passed to CLS_MAESTRA to resolve this class's own table, and
        ''' passed to Functions.InsertinBook/UpdateinBook. Inside GetDate, the parameter of the same
        ''' name shadows it.
        ''' </summary>
        Public Const BookName As String = "eSchedulesConfig"

        ''' <summary>
        ''' Connection used by every query and write here. The constructor sets it only when a
        ''' system connection string is configured, so otherwise callers must assign it before any
        ''' other call.
        ''' </summary>
        Public Property ConnectionString As String

        Sub New()
            ' Both checks are needed. Reading SystemConnectionString from a missing CONFIG would
            ' throw, and an empty string is not copied, so ConnectionString stays Nothing in
            ' either case.
            If Not [GLOBAL].CONFIG Is Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then Me.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End Sub

        ''' <summary>
        ''' Loads one configuration by ID_CONFIG and maps it through RowToEntityInfo. Returns
        ''' Nothing when the query yields no table or no rows; with several matching rows only the
        ''' first is mapped.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_eSchedulesConfig_Info
            Try
                Dim TableName As String
                Dim SQL As String
                Dim DataTable As DataTable

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(BookName)
                    .GetDetailTableName(BookName)
                End With

                ' Guard repeated in every lookup of this class: a book whose header table name
                ' resolves to Nothing, empty or whitespace cannot be queried, so the call fails
                ' before any SQL is built.
                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                ' Id is an Integer, so formatting it straight into the text always yields a plain
                ' numeric literal.
                SQL = String.Format("SELECT * FROM {0} WHERE ID_CONFIG = {1}", TableName, Id)
                DataTable = SqlHelper.ExecuteDatatable(SQL, Me.ConnectionString)
                If DataTable Is Nothing Then Return Nothing
                If DataTable.Rows.Count > 0 Then Return RowToEntityInfo(DataTable.Rows(0))

                Return Nothing

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetEntityObject()' presentó un error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Copies one row into a new info object column by column. Each column is guarded with
        ''' IsDBNull, so a NULL leaves that property at the value the new object already holds
        ''' instead of failing the conversion. Every listed column must exist in the row. The
        ''' DataRow indexer throws for an unknown name, and that error is rewrapped below, so a
        ''' table missing any of these columns cannot be loaded at all.
        ''' </summary>
        Private Function RowToEntityInfo(ByVal Rw As DataRow) As CLS_eSchedulesConfig_Info
            Try
                If Rw Is Nothing Then Return Nothing
                Dim Info As New CLS_eSchedulesConfig_Info

                With Info
                    If Not IsDBNull(Rw("ID_CONFIG")) Then .Id = Rw("ID_CONFIG")
                    If Not IsDBNull(Rw("CLAVE")) Then .Code = Rw("CLAVE")
                    If Not IsDBNull(Rw("NOMBRE")) Then .Name = Rw("NOMBRE")
                    If Not IsDBNull(Rw("DESCRIPCION")) Then .Description = Rw("DESCRIPCION")
                    If Not IsDBNull(Rw("F_OUTOFINTERVAL")) Then .OutOfInterval = Rw("F_OUTOFINTERVAL")
                    If Not IsDBNull(Rw("F_APTSTARTTIMEOFDAY")) Then .AptStartDateTimeOfDay = Rw("F_APTSTARTTIMEOFDAY")
                    If Not IsDBNull(Rw("F_APTENDTIMEOFDAY")) Then .AptEndDateTimeOfDay = Rw("F_APTENDTIMEOFDAY")
                    If Not IsDBNull(Rw("F_APTFILTERID")) Then .AppointmentFilterId = Rw("F_APTFILTERID")
                    If Not IsDBNull(Rw("F_RESFILTERID")) Then .ResourceFilterId = Rw("F_RESFILTERID")
                    If Not IsDBNull(Rw("F_FLYOUT")) Then .FlyoutHtmlText = Rw("F_FLYOUT")
                    If Not IsDBNull(Rw("F_REFRESHTIME")) Then .RefreshDataTime = Rw("F_REFRESHTIME")
                    If Not IsDBNull(Rw("ID_PROCESS_CREO")) Then .AddProcessId = Rw("ID_PROCESS_CREO")
                    If Not IsDBNull(Rw("ID_PROCESS_EDITO")) Then .EditProcessId = Rw("ID_PROCESS_EDITO")
                    If Not IsDBNull(Rw("ID_PROCESS_ELIMINO")) Then .DeleteProcessId = Rw("ID_PROCESS_ELIMINO")

                    ' The start and end date settings are stored flat in prefixed columns
                    ' (F_STARTDATEINFO_*, F_ENDDATEINFO_*) and written into the nested
                    ' StartDateInfo and EndDateInfo objects. EntityObjectToFieldValues uses the
                    ' same column names, so a renamed column must change in both places.
                    If Not IsDBNull(Rw("F_STARTDATEINFO_TYP")) Then .StartDateInfo.Type = Rw("F_STARTDATEINFO_TYP")
                    If Not IsDBNull(Rw("F_STARTDATEINFO_INTV")) Then .StartDateInfo.IntervalValue = Rw("F_STARTDATEINFO_INTV")
                    If Not IsDBNull(Rw("F_STARTDATEINFO_INTYP")) Then .StartDateInfo.IntervalType = Rw("F_STARTDATEINFO_INTYP")
                    If Not IsDBNull(Rw("F_STARTDATEINFO_STDT")) Then .StartDateInfo.StartDate = Rw("F_STARTDATEINFO_STDT")
                    If Not IsDBNull(Rw("F_STARTDATEINFO_LIBRO")) Then .StartDateInfo.BookName = Rw("F_STARTDATEINFO_LIBRO")
                    If Not IsDBNull(Rw("F_STARTDATEINFO_CAMPO")) Then .StartDateInfo.FieldName = Rw("F_STARTDATEINFO_CAMPO")
                    If Not IsDBNull(Rw("F_STARTDATEINFO_EXPEDIENT")) Then .StartDateInfo.DocumentNumber = Rw("F_STARTDATEINFO_EXPEDIENT")
                    If Not IsDBNull(Rw("F_STARTDATEINFO_EXCLUSIVE")) Then .StartDateInfo.Exclude = Rw("F_STARTDATEINFO_EXCLUSIVE")

                    If Not IsDBNull(Rw("F_ENDDATEINFO_TYP")) Then .EndDateInfo.Type = Rw("F_ENDDATEINFO_TYP")
                    If Not IsDBNull(Rw("F_ENDDATEINFO_INTYP")) Then .EndDateInfo.IntervalType = Rw("F_ENDDATEINFO_INTYP")
                    If Not IsDBNull(Rw("F_ENDDATEINFO_INTV")) Then .EndDateInfo.IntervalValue = Rw("F_ENDDATEINFO_INTV")
                    If Not IsDBNull(Rw("F_ENDDATEINFO_ENDDT")) Then .EndDateInfo.AptEndDate = Rw("F_ENDDATEINFO_ENDDT")
                    If Not IsDBNull(Rw("F_ENDDATEINFO_LIBRO")) Then .EndDateInfo.BookName = Rw("F_ENDDATEINFO_LIBRO")
                    If Not IsDBNull(Rw("F_ENDDATEINFO_CAMPO")) Then .EndDateInfo.FieldName = Rw("F_ENDDATEINFO_CAMPO")
                    If Not IsDBNull(Rw("F_ENDDATEINFO_EXPEDIENT")) Then .EndDateInfo.DocumentNumber = Rw("F_ENDDATEINFO_EXPEDIENT")
                    If Not IsDBNull(Rw("F_ENDDATEINFO_EXCLUSIVE")) Then .EndDateInfo.Exclude = Rw("F_ENDDATEINFO_EXCLUSIVE")

                    ' Each *_DATASOURCE column holds a book name that the Get* query methods later
                    ' resolve to a table. Each *_MAP_* column holds a column name or expression of
                    ' that book, which those methods place directly into a SELECT list.
                    If Not IsDBNull(Rw("F_APT_DATASOURCE")) Then .AppointmentDataSource = Rw("F_APT_DATASOURCE")
                    If Not IsDBNull(Rw("F_APT_MAP_APTID")) Then .AppointmentMapping.AppointmentId = Rw("F_APT_MAP_APTID")
                    If Not IsDBNull(Rw("F_APT_MAP_SUBJECT")) Then .AppointmentMapping.Subject = Rw("F_APT_MAP_SUBJECT")
                    If Not IsDBNull(Rw("F_APT_MAP_DESCRIPTION")) Then .AppointmentMapping.Description = Rw("F_APT_MAP_DESCRIPTION")
                    If Not IsDBNull(Rw("F_APT_MAP_END")) Then .AppointmentMapping.End = Rw("F_APT_MAP_END")
                    If Not IsDBNull(Rw("F_APT_MAP_START")) Then .AppointmentMapping.Start = Rw("F_APT_MAP_START")
                    If Not IsDBNull(Rw("F_APT_MAP_ALLDAY")) Then .AppointmentMapping.AllDay = Rw("F_APT_MAP_ALLDAY")
                    If Not IsDBNull(Rw("F_APT_MAP_LABEL")) Then .AppointmentMapping.Label = Rw("F_APT_MAP_LABEL")
                    If Not IsDBNull(Rw("F_APT_MAP_STATUS")) Then .AppointmentMapping.Status = Rw("F_APT_MAP_STATUS")
                    If Not IsDBNull(Rw("F_APT_MAP_LOCATION")) Then .AppointmentMapping.Location = Rw("F_APT_MAP_LOCATION")
                    If Not IsDBNull(Rw("F_APT_MAP_RESOURCEID")) Then .AppointmentMapping.ResourceId = Rw("F_APT_MAP_RESOURCEID")
                    If Not IsDBNull(Rw("F_APTSTATUS_DATASOURCE")) Then .AppointmentStatusDataSource = Rw("F_APTSTATUS_DATASOURCE")
                    If Not IsDBNull(Rw("F_APTSTATUS_MAP_ID")) Then .AppointmentStatusMapping.Id = Rw("F_APTSTATUS_MAP_ID")
                    If Not IsDBNull(Rw("F_APTSTATUS_MAP_DSPNAME")) Then .AppointmentStatusMapping.DisplayName = Rw("F_APTSTATUS_MAP_DSPNAME")
                    If Not IsDBNull(Rw("F_APTSTATUS_MAP_COLOR")) Then .AppointmentStatusMapping.Color = Rw("F_APTSTATUS_MAP_COLOR")
                    If Not IsDBNull(Rw("F_APTLABEL_DATASOURCE")) Then .AppointmentLabelDataSource = Rw("F_APTLABEL_DATASOURCE")
                    If Not IsDBNull(Rw("F_APTLABEL_MAP_ID")) Then .AppointmentLabelMapping.Id = Rw("F_APTLABEL_MAP_ID")
                    If Not IsDBNull(Rw("F_APTLABEL_MAP_DSPNAME")) Then .AppointmentLabelMapping.DisplayName = Rw("F_APTLABEL_MAP_DSPNAME")
                    If Not IsDBNull(Rw("F_APTLABEL_MAP_COLOR")) Then .AppointmentLabelMapping.Color = Rw("F_APTLABEL_MAP_COLOR")
                    If Not IsDBNull(Rw("F_RES_DATASOURCE")) Then .ResourceDataSource = Rw("F_RES_DATASOURCE")
                    If Not IsDBNull(Rw("F_RES_MAP_ID")) Then .ResourceMapping.Id = Rw("F_RES_MAP_ID")
                    If Not IsDBNull(Rw("F_RES_MAP_DSPNAME")) Then .ResourceMapping.DisplayName = Rw("F_RES_MAP_DSPNAME")
                    If Not IsDBNull(Rw("F_RES_MAP_PARENT")) Then .ResourceMapping.ParentId = Rw("F_RES_MAP_PARENT")
                    If Not IsDBNull(Rw("F_RES_MAP_STA_ID")) Then .ResourceMapping.StatusId = Rw("F_RES_MAP_STA_ID")
                    If Not IsDBNull(Rw("F_RES_MAP_IMAGE")) Then .ResourceMapping.Image = Rw("F_RES_MAP_IMAGE")
                    If Not IsDBNull(Rw("F_RESSTATUS_DATASOURCE")) Then .ResourceStatusDataSource = Rw("F_RESSTATUS_DATASOURCE")
                    If Not IsDBNull(Rw("F_RESSTATUS_MAP_ID")) Then .ResourceStatusMapping.Id = Rw("F_RESSTATUS_MAP_ID")
                    If Not IsDBNull(Rw("F_RESSTATUS_MAP_DSPNAME")) Then .ResourceStatusMapping.DisplayName = Rw("F_RESSTATUS_MAP_DSPNAME")
                    If Not IsDBNull(Rw("F_RESSTATUS_MAP_COLOR")) Then .ResourceStatusMapping.Color = Rw("F_RESSTATUS_MAP_COLOR")
                    If Not IsDBNull(Rw("F_RESSTATUS_MAP_IMAGE")) Then .ResourceStatusMapping.Image = Rw("F_RESSTATUS_MAP_IMAGE")
                End With

                Return Info

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'RowToEntityInfo()' presentó el siguiente error: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Writes a new row from the entity's field list. ID_CONFIG is not part of that list, so
        ''' the entity's Id is not sent. A Nothing argument is rejected before any database call.
        ''' Errors are printed to the console and rethrown with an "Insert Error" prefix.
        ''' </summary>
        Function Insert(ByVal EntityObject As CLS_eSchedulesConfig_Info) As Integer
            Try
                If EntityObject Is Nothing Then Throw New Exception("Un objeto válido es requerido.")
                Return Functions.InsertinBook(BookName, EntityObjectToFieldValues(EntityObject), , Me.ConnectionString)

            Catch ex As Exception
                Dim Message As String = String.Format("Insert Error: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Sends the same field list as Insert, with EntityObject.Id passed as the record key to
        ''' UpdateinBook. What happens for an Id that matches no row is decided inside UpdateinBook,
        ''' not here.
        ''' </summary>
        Function Update(ByVal EntityObject As CLS_eSchedulesConfig_Info) As Integer
            Try
                If EntityObject Is Nothing Then Throw New Exception("Un objeto válido es requerido.")
                Return Functions.UpdateinBook(BookName, EntityObjectToFieldValues(EntityObject), , EntityObject.Id, Me.ConnectionString)

            Catch ex As Exception
                Dim Message As String = String.Format("Update Error: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Builds the column/value/type list shared by Insert and Update. The column order mirrors
        ''' RowToEntityInfo, but ID_CONFIG is left out. Enum values go through CStr, which in Visual
        ''' Basic yields their underlying number. They are therefore stored as numbers, matching the
        ''' FieldType.Numero tag, and RowToEntityInfo reads them back.
        ''' </summary>
        Private Function EntityObjectToFieldValues(ByVal EntityObject As CLS_eSchedulesConfig_Info) As List(Of CLS_FieldValues)
            Try
                Dim FilteredBy As List(Of CLS_FieldValues) = New List(Of CLS_FieldValues)
                ' Lower bound for the two date fields. A StartDate or AptEndDate below it,
                ' including an unset Date holding the type's minimum value, is left out of the
                ' list entirely instead of being sent.
                Dim DateOri As Date = New Date(1753, 1, 1)
                Dim Info As CLS_eSchedulesConfig_Info = EntityObject

                With Info
                    FilteredBy.Add(New CLS_FieldValues("CLAVE", .Code, FieldType.Clave))
                    FilteredBy.Add(New CLS_FieldValues("NOMBRE", .Name, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("DESCRIPCION", .Description, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_OUTOFINTERVAL", .OutOfInterval, FieldType.SiNo))
                    FilteredBy.Add(New CLS_FieldValues("F_APTSTARTTIMEOFDAY", .AptStartDateTimeOfDay, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTENDTIMEOFDAY", .AptEndDateTimeOfDay, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTFILTERID", .AppointmentFilterId, FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_RESFILTERID", .ResourceFilterId, FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_FLYOUT", .FlyoutHtmlText, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_REFRESHTIME", .RefreshDataTime, FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("ID_PROCESS_CREO", .AddProcessId, FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("ID_PROCESS_EDITO", .EditProcessId, FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("ID_PROCESS_ELIMINO", .DeleteProcessId, FieldType.Numero))

                    FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_TYP", CStr(.StartDateInfo.Type), FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_INTYP", CStr(.StartDateInfo.IntervalType), FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_INTV", .StartDateInfo.IntervalValue, FieldType.Numero))
                    ' Conditional add: when StartDate is below the bound, F_STARTDATEINFO_STDT has
                    ' no entry at all, unlike every other column here. The same rule applies to
                    ' F_ENDDATEINFO_ENDDT further down.
                    If .StartDateInfo.StartDate >= DateOri Then FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_STDT", .StartDateInfo.StartDate, FieldType.Fecha))
                    FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_LIBRO", .StartDateInfo.BookName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_CAMPO", .StartDateInfo.FieldName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_EXPEDIENT", .StartDateInfo.DocumentNumber, FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_STARTDATEINFO_EXCLUSIVE", .StartDateInfo.Exclude, FieldType.SiNo))

                    FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_TYP", CStr(.EndDateInfo.Type), FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_INTYP", CStr(.EndDateInfo.IntervalType), FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_INTV", .EndDateInfo.IntervalValue, FieldType.Numero))
                    If .EndDateInfo.AptEndDate >= DateOri Then FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_ENDDT", .EndDateInfo.AptEndDate, FieldType.Fecha))
                    FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_LIBRO", .EndDateInfo.BookName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_CAMPO", .EndDateInfo.FieldName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_EXPEDIENT", .EndDateInfo.DocumentNumber, FieldType.Numero))
                    FilteredBy.Add(New CLS_FieldValues("F_ENDDATEINFO_EXCLUSIVE", .EndDateInfo.Exclude, FieldType.SiNo))

                    ' The mapping fields are column names, so all are tagged Texto regardless of
                    ' the type of the column they point to.
                    FilteredBy.Add(New CLS_FieldValues("F_APT_DATASOURCE", .AppointmentDataSource, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_APTID", .AppointmentMapping.AppointmentId, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_SUBJECT", .AppointmentMapping.Subject, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_DESCRIPTION", .AppointmentMapping.Description, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_END", .AppointmentMapping.End, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_START", .AppointmentMapping.Start, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_ALLDAY", .AppointmentMapping.AllDay, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_LABEL", .AppointmentMapping.Label, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_STATUS", .AppointmentMapping.Status, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_LOCATION", .AppointmentMapping.Location, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APT_MAP_RESOURCEID", .AppointmentMapping.ResourceId, FieldType.Texto))

                    FilteredBy.Add(New CLS_FieldValues("F_APTSTATUS_DATASOURCE", .AppointmentStatusDataSource, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTSTATUS_MAP_ID", .AppointmentStatusMapping.Id, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTSTATUS_MAP_DSPNAME", .AppointmentStatusMapping.DisplayName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTSTATUS_MAP_COLOR", .AppointmentStatusMapping.Color, FieldType.Texto))

                    FilteredBy.Add(New CLS_FieldValues("F_APTLABEL_DATASOURCE", .AppointmentLabelDataSource, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTLABEL_MAP_ID", .AppointmentLabelMapping.Id, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTLABEL_MAP_DSPNAME", .AppointmentLabelMapping.DisplayName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_APTLABEL_MAP_COLOR", .AppointmentLabelMapping.Color, FieldType.Texto))

                    FilteredBy.Add(New CLS_FieldValues("F_RES_DATASOURCE", .ResourceDataSource, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RES_MAP_ID", .ResourceMapping.Id, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RES_MAP_DSPNAME", .ResourceMapping.DisplayName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RES_MAP_PARENT", .ResourceMapping.ParentId, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RES_MAP_STA_ID", .ResourceMapping.StatusId, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RES_MAP_IMAGE", .ResourceMapping.Image, FieldType.Texto))

                    FilteredBy.Add(New CLS_FieldValues("F_RESSTATUS_DATASOURCE", .ResourceStatusDataSource, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RESSTATUS_MAP_ID", .ResourceStatusMapping.Id, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RESSTATUS_MAP_DSPNAME", .ResourceStatusMapping.DisplayName, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RESSTATUS_MAP_COLOR", .ResourceStatusMapping.Color, FieldType.Texto))
                    FilteredBy.Add(New CLS_FieldValues("F_RESSTATUS_MAP_IMAGE", .ResourceStatusMapping.Image, FieldType.Texto))

                End With

                Return FilteredBy

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'EntityObjectToFieldValues()' presentó un error: {0}.", ex.Message))

            End Try

        End Function

        ''' <summary>
        ''' Marks a configuration deleted by rewriting its ID_CONFIG as the negative of its absolute
        ''' value, with the original Id passed as the record key. For example, Delete(42) sets
        ''' ID_CONFIG to -42, so GetEntityObject(42) no longer finds it, and Delete(-42) writes -42
        ''' again. Math.Abs throws OverflowException for Integer.MinValue, which surfaces through
        ''' the catch below.
        ''' </summary>
        Function Delete(ByVal Id As Integer) As Integer
            Try
                Dim FilteredBy As List(Of CLS_FieldValues) = New List(Of CLS_FieldValues)
                FilteredBy.Add(New CLS_FieldValues("ID_CONFIG", CStr(-System.Math.Abs(Id)), FieldType.Numero))
                Return Functions.UpdateinBook(BookName, FilteredBy, , Id, Me.ConnectionString)

            Catch ex As Exception
                Dim Message As String = String.Format("Error retrieving Delete(): {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Lists ID_CONFIG, CLAVE and NOMBRE for configurations whose F_OUTOFINTERVAL is 0, that
        ''' is, those saved with OutOfInterval False. Configurations using the overlap filter in
        ''' GetAppointments are not listed.
        ''' </summary>
        Function GetSimpleHelpTable() As DataTable
            Try
                Dim TableName As String

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(BookName)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Return SqlHelper.ExecuteDatatable(String.Format("SELECT ID_CONFIG, CLAVE, NOMBRE FROM {0} WHERE F_OUTOFINTERVAL = 0", TableName), Me.ConnectionString)

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetSimpleHelpTable()' presentó el siguiente error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Finds the ID_CONFIG for a CLAVE. A Nothing Code is searched as an empty string, and
        ''' single quotes are doubled, so a code such as O'Neil becomes the literal 'O''Neil'. When
        ''' no row matches or the value is NULL, Return Nothing on an Integer function yields 0.
        ''' </summary>
        Function GetId(ByVal Code As String) As Integer
            Try
                Dim TableName As String
                Dim Value As Object

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(BookName)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Value = SqlHelper.ExecuteScalar(String.Format("SELECT ID_CONFIG FROM {0} WHERE CLAVE = '{1}'", TableName, If(Code, String.Empty).Replace("'", "''")), Me.ConnectionString)
                ' The two checks run in order: the ExecuteScalar result is tested for Nothing,
                ' then for DBNull, and only then does CInt convert it.
                If Not Value Is Nothing Then If Not IsDBNull(Value) Then Return CInt(Value)

                Return Nothing

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetId()' presentó un error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Reads one date column from any book's header table, selecting by that table's ID column.
        ''' The BookName parameter shadows the class constant here, and FieldName is inserted as the
        ''' column name. When the row is missing or the value is NULL, the function ends without a
        ''' Return, so Visual Basic hands back Date's default value. GetStartDate and GetEndDate
        ''' then raise that to their floor.
        ''' </summary>
        Function GetDate(ByVal BookName As String, ByVal FieldName As String, ByVal Id As Integer) As Date
            Try
                Dim TableName As String
                Dim Value As Object

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(BookName)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Value = SqlHelper.ExecuteScalar(String.Format("SELECT {1} FROM {0} WHERE ID = {2}", TableName, FieldName, Id), Me.ConnectionString)
                If Not Value Is Nothing Then If Not IsDBNull(Value) Then Return Convert.ToDateTime(Value)

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetDate()' presentó un error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Loads the appointments of the book named by AppointmentDataSource that fall in the date
        ''' window computed from the configuration. It resolves the table, computes StartDate and
        ''' EndDate from today, and builds a SELECT list that aliases each mapped column to a fixed
        ''' name. It then adds columns the flyout template refers to, appends the date condition and
        ''' the caller's filter, and runs the query. Finally it optionally overrides times of day
        ''' and returns a copy whose Decimal columns are Double.
        ''' </summary>
        Function GetAppointments(ByVal SchedulesConfigInfo As CLS_eSchedulesConfig_Info, ByVal Filter As String) As DataTable
            Try
                Dim TableName As String
                Dim DataTable As DataTable

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(SchedulesConfigInfo.AppointmentDataSource)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                ' Both bounds are computed from today's date at midnight, local time, so interval
                ' settings such as DAYS or WEEKS are relative to the day of the call.
                Dim Today As Date = Microsoft.VisualBasic.Now
                Dim StartDate, EndDate As Date
                StartDate = Today.Date
                StartDate = Me.GetStartDate(StartDate, SchedulesConfigInfo.StartDateInfo)
                EndDate = Me.GetEndDate(Today.Date, SchedulesConfigInfo.EndDateInfo)
                ' Keeps the window from being inverted: when the end settings resolve earlier than
                ' the start, the window collapses to the single StartDate instant.
                If EndDate < StartDate Then EndDate = StartDate

                Dim SqlQuery As System.Text.StringBuilder

                ' The select list is seeded with ID_CONFIG, so it is never empty and every later
                ' field gets a leading comma. The source table must therefore have an ID_CONFIG
                ' column.
                SqlQuery = New System.Text.StringBuilder("ID_CONFIG")
                ' Each non-blank mapping is emitted as "<mapping> AS [alias]", where the aliases
                ' are fixed names that consumers read. For example, a Start mapping of INICIO
                ' becomes "INICIO AS [F_APT_MAP_START]". A blank mapping contributes no column, so
                ' the matching alias is absent from the result.
                With SchedulesConfigInfo.AppointmentMapping
                    If Not String.IsNullOrWhiteSpace(.AppointmentId) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .AppointmentId, "EVRERA_AptId"))
                        Dim Clause As String = String.Format("ORDER BY {0}", .AppointmentId)
                    End If
                    If Not String.IsNullOrWhiteSpace(.Subject) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Subject, "EVRERA_AptSubject"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Description) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Description, "DESCRIPCION"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Start) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Start, "F_APT_MAP_START"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.End) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .End, "F_APT_MAP_END"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.ResourceId) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .ResourceId, "F_APT_MAP_RESOURCEID"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Status) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Status, "F_APT_MAP_STATUS"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Label) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Label, "F_APT_MAP_LABEL"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Location) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Location, "F_APT_MAP_LOCATION"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.AllDay) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .AllDay, "F_APT_MAP_ALLDAY"))
                    End If
                End With

                ' When a flyout template is set, the source table is read once with SELECT * to
                ' learn its column names. A column is added as APTABLE.<column> when the
                ' upper-cased template contains the token @[<COLUMN>]; for example, a template
                ' containing @[notas] pulls in APTABLE.NOTAS. Columns are examined only when that
                ' read returns at least one row, so an empty source table adds nothing here.
                If Not String.IsNullOrWhiteSpace(SchedulesConfigInfo.FlyoutHtmlText) Then
                    Dim SqlText As String = String.Format("SELECT * FROM {0}", TableName)
                    Dim Columns As DataTable = SqlHelper.ExecuteDatatable(SqlText, Me.ConnectionString)
                    If Not Columns Is Nothing Then
                        If Columns.Rows.Count > 0 Then
                            For Each c As DataColumn In Columns.Columns
                                Dim Column As String = c.ColumnName.ToUpper.Trim
                                If Not String.IsNullOrWhiteSpace(Column) Then
                                    If SchedulesConfigInfo.FlyoutHtmlText.ToUpper.Contains(String.Format("@[{0}]", Column)) Then
                                        If Not SqlQuery.ToString.ToUpper.Contains(String.Format("AND APTABLE.{0} IS NOT NULL ", Column)) Then
                                            If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                                            SqlQuery.Append(String.Format("APTABLE.{0}", Column))
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                ' Both window bounds are written as quoted text literals in this pattern, down to
                ' milliseconds, and compared against the mapped Start and End columns.
                Dim DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"
                Dim SqlDates As System.Text.StringBuilder = New System.Text.StringBuilder()
                With SchedulesConfigInfo.AppointmentMapping
                    ' OutOfInterval selects an overlap test: a row qualifies when it starts on or
                    ' before EndDate and ends on or after StartDate. Otherwise the row must lie
                    ' entirely inside the window. For a window from Monday to Sunday, an
                    ' appointment running from the previous Saturday to Tuesday passes the overlap
                    ' test but not the containment test. Both Start and End mappings must be set,
                    ' since their names are inserted after APTABLE.
                    If SchedulesConfigInfo.OutOfInterval Then
                        SqlDates.AppendFormat("AND (APTABLE.{0} <= '{1}' AND APTABLE.{2} >= '{3}') " _
                                            , .Start, EndDate.ToString(DateFormat), .End, StartDate.ToString(DateFormat))
                    Else
                        SqlDates.AppendFormat("AND (APTABLE.{0} >= '{1}' AND APTABLE.{2} <= '{3}') " _
                                            , .Start, StartDate.ToString(DateFormat), .End, EndDate.ToString(DateFormat))
                    End If
                End With

                Dim SQL As System.Text.StringBuilder = New System.Text.StringBuilder()
                ' WHERE 1 = 1 lets both the date condition and the caller's filter begin with AND.
                ' Filter must be a complete SQL predicate: it is trimmed and appended after " AND
                ' ", and a blank filter adds nothing.
                SQL.AppendFormat("SELECT {1} FROM {0} APTABLE WHERE 1 = 1 {2}{3}" _
                                , TableName _
                                , SqlQuery.ToString() _
                                , SqlDates.ToString() _
                                , If(String.IsNullOrWhiteSpace(Filter), Nothing, " AND " & Filter.Trim))

                DataTable = SqlHelper.ExecuteDatatable(SQL.ToString(), Me.ConnectionString)

                Dim aptStart As TimeSpan, aptEnd As TimeSpan
                Dim StartIsTimeOfDay As Boolean = False
                Dim EndIsTimeOfDay As Boolean = False

                ' A time-of-day string that TimeSpan.TryParse accepts, such as "08:30", turns the
                ' override on. A blank or unparsable value leaves the flag False, so rows keep
                ' their own times.
                If Not String.IsNullOrWhiteSpace(SchedulesConfigInfo.AptStartDateTimeOfDay) Then StartIsTimeOfDay = TimeSpan.TryParse(SchedulesConfigInfo.AptStartDateTimeOfDay, aptStart)
                If Not String.IsNullOrWhiteSpace(SchedulesConfigInfo.AptEndDateTimeOfDay) Then EndIsTimeOfDay = TimeSpan.TryParse(SchedulesConfigInfo.AptEndDateTimeOfDay, aptEnd)
                If StartIsTimeOfDay OrElse EndIsTimeOfDay Then
                    With SchedulesConfigInfo.AppointmentMapping
                        ' For each row the date part is kept and the hour, minute and second are
                        ' replaced. For example, a start at 14:45 with aptStart 08:30 becomes
                        ' 08:30:00 on the same day, and milliseconds are dropped. This reads the
                        ' F_APT_MAP_START and F_APT_MAP_END aliases, so the matching Start or End
                        ' mapping must be set whenever its override is; otherwise the column
                        ' lookup throws and is rewrapped. Blank cell values are skipped.
                        For Each _Row As DataRow In DataTable.Rows
                            If StartIsTimeOfDay AndAlso Not String.IsNullOrWhiteSpace(_Row("F_APT_MAP_START").ToString) Then
                                Try
                                    Dim Full As DateTime = Convert.ToDateTime(_Row("F_APT_MAP_START").ToString)
                                    _Row("F_APT_MAP_START") = New DateTime(Full.Year, Full.Month, Full.Day, aptStart.Hours, aptStart.Minutes, aptStart.Seconds)

                                Catch ex As Exception
                                    Throw New Exception(String.Format("Error al convertir el valor a 'HH:mm' para un campo tipo 'TimeOfDay'. {0}", ex.Message))
                                End Try
                            End If

                            If EndIsTimeOfDay AndAlso Not String.IsNullOrWhiteSpace(_Row("F_APT_MAP_END").ToString) Then
                                Try
                                    Dim Full As DateTime = Convert.ToDateTime(_Row("F_APT_MAP_END").ToString)
                                    _Row("F_APT_MAP_END") = New DateTime(Full.Year, Full.Month, Full.Day, aptEnd.Hours, aptEnd.Minutes, aptEnd.Seconds)

                                Catch ex As Exception
                                    Throw New Exception(String.Format("Error al convertir el valor a 'HH:mm' para un campo tipo 'TimeOfDay'. {0}", ex.Message))
                                End Try
                            End If
                        Next
                    End With
                End If

                ' Returns a copy rather than the queried table so that Decimal columns come back
                ' as Double.
                Return CloneDatatable(DataTable)

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetAppointments()' presentó el siguiente error: {0}.", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Lists appointment statuses from the book named by AppointmentStatusDataSource, aliasing
        ''' the Id, DisplayName and Color mappings to EVRERA_RecId, F_DESCRIPCION and F_COLOR. The
        ''' Id mapping also orders the result; without it no ORDER BY is emitted. As in
        ''' GetAppointments, the list starts with ID_CONFIG, so that column must exist in the source
        ''' table.
        ''' </summary>
        Function GetAppointmentStatuses(ByVal SchedulesConfigInfo As CLS_eSchedulesConfig_Info) As DataTable
            Try
                Dim TableName As String
                Dim Sort As String

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(SchedulesConfigInfo.AppointmentStatusDataSource)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Sort = String.Empty

                Dim SqlQuery As System.Text.StringBuilder = New System.Text.StringBuilder("ID_CONFIG")
                With SchedulesConfigInfo.AppointmentStatusMapping
                    If Not String.IsNullOrWhiteSpace(.Id) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Id, "EVRERA_RecId"))
                        Sort = String.Format("ORDER BY {0}", .Id)
                    End If
                    If Not String.IsNullOrWhiteSpace(.DisplayName) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .DisplayName, "F_DESCRIPCION"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Color) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Color, "F_COLOR"))
                    End If
                End With

                Dim SQL As System.Text.StringBuilder = New System.Text.StringBuilder()
                SQL.AppendFormat("SELECT {1} FROM {0} {2}" _
                                                 , TableName _
                                                 , SqlQuery.ToString() _
                                                 , Sort)

                Return CloneDatatable(SqlHelper.ExecuteDatatable(SQL.ToString(), Me.ConnectionString))

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetAppointmentStatuses()' presentó el siguiente error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Same shape as GetAppointmentStatuses, but reads AppointmentLabelDataSource with the
        ''' AppointmentLabelMapping columns. It uses the same aliases, so callers can treat statuses
        ''' and labels alike.
        ''' </summary>
        Function GetAppointmentLabels(ByVal SchedulesConfigInfo As CLS_eSchedulesConfig_Info) As DataTable
            Try
                Dim TableName As String
                Dim Sort As String

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(SchedulesConfigInfo.AppointmentLabelDataSource)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Sort = String.Empty

                Dim SqlQuery As System.Text.StringBuilder = New System.Text.StringBuilder("ID_CONFIG")
                With SchedulesConfigInfo.AppointmentLabelMapping
                    If Not String.IsNullOrWhiteSpace(.Id) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Id, "EVRERA_RecId"))
                        Sort = String.Format("ORDER BY {0}", .Id)
                    End If
                    If Not String.IsNullOrWhiteSpace(.DisplayName) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .DisplayName, "F_DESCRIPCION"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Color) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Color, "F_COLOR"))
                    End If
                End With

                Dim SQL As System.Text.StringBuilder = New System.Text.StringBuilder()
                SQL.AppendFormat("SELECT {1} FROM {0} {2}" _
                                                 , TableName _
                                                 , SqlQuery.ToString() _
                                                 , Sort)

                Return CloneDatatable(SqlHelper.ExecuteDatatable(SQL.ToString(), Me.ConnectionString))

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetAppointmentLabels()' presentó el siguiente error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Lists resources from ResourceDataSource, aliasing Id, DisplayName, ParentId and StatusId
        ''' to EVRERA_RecId, F_DESCRIPCION, F_TABLE_PARENT_ID and F_STATUS_ID. The caller's Filter,
        ''' a SQL predicate, is placed after WHERE 1 = 1 and before the ORDER BY taken from the Id
        ''' mapping.
        ''' </summary>
        Function GetResources(ByVal SchedulesConfigInfo As CLS_eSchedulesConfig_Info, ByVal Filter As String) As DataTable
            Try
                Dim TableName As String
                Dim Sort As String

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(SchedulesConfigInfo.ResourceDataSource)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Sort = String.Empty

                Dim SqlQuery As System.Text.StringBuilder = New System.Text.StringBuilder("ID_CONFIG")
                With SchedulesConfigInfo.ResourceMapping
                    If Not String.IsNullOrWhiteSpace(.Id) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Id, "EVRERA_RecId"))
                        Sort = String.Format("ORDER BY {0}", .Id)
                    End If
                    If Not String.IsNullOrWhiteSpace(.DisplayName) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .DisplayName, "F_DESCRIPCION"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.ParentId) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .ParentId, "F_TABLE_PARENT_ID"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.StatusId) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .StatusId, "F_STATUS_ID"))
                    End If
                End With

                Dim SQL As System.Text.StringBuilder = New System.Text.StringBuilder()
                SQL.AppendFormat("SELECT {1} FROM {0} WHERE 1 = 1{2} {3}" _
                                                 , TableName _
                                                 , SqlQuery.ToString() _
                                                 , If(String.IsNullOrWhiteSpace(Filter), Nothing, " AND " & Filter.Trim) _
                                                 , Sort)

                Return CloneDatatable(SqlHelper.ExecuteDatatable(SQL.ToString(), Me.ConnectionString))

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetResources()' presentó el siguiente error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Lists resource statuses from ResourceStatusDataSource, adding an Image mapping aliased
        ''' to F_IMAGE beside Id, DisplayName and Color. Ordering and the ID_CONFIG seed work as in
        ''' GetAppointmentStatuses.
        ''' </summary>
        Function GetResourceStatuses(ByVal SchedulesConfigInfo As CLS_eSchedulesConfig_Info) As DataTable
            Try
                Dim TableName As String
                Dim Sort As String

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(SchedulesConfigInfo.ResourceStatusDataSource)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Sort = String.Empty

                Dim SqlQuery As System.Text.StringBuilder = New System.Text.StringBuilder("ID_CONFIG")
                With SchedulesConfigInfo.ResourceStatusMapping
                    If Not String.IsNullOrWhiteSpace(.Id) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Id, "EVRERA_RecId"))
                        Sort = String.Format("ORDER BY {0}", .Id)
                    End If
                    If Not String.IsNullOrWhiteSpace(.DisplayName) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .DisplayName, "F_DESCRIPCION"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Color) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Color, "F_COLOR"))
                    End If
                    If Not String.IsNullOrWhiteSpace(.Image) Then
                        If SqlQuery.Length > 0 Then SqlQuery.Append(", ")
                        SqlQuery.Append(String.Format("{0} AS [{1}]", .Image, "F_IMAGE"))
                    End If
                End With

                Dim SQL As System.Text.StringBuilder = New System.Text.StringBuilder()
                SQL.AppendFormat("SELECT {1} FROM {0} {2}" _
                                                 , TableName _
                                                 , SqlQuery.ToString() _
                                                 , Sort)

                Return CloneDatatable(SqlHelper.ExecuteDatatable(SQL.ToString(), Me.ConnectionString))

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetResourceStatuses()' presentó el siguiente error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Resolves the start of the window. BOOKFIELD reads a date from another book's record via
        ''' GetDate, while PARAMETER and SPECIFIC_DATE use the stored StartDate. The remaining
        ''' interval types step from BaseDate to the start of a day, week, month or year. A Type or
        ''' IntervalType that matches no case leaves the floor value.
        ''' </summary>
        Function GetStartDate(ByVal BaseDate As Date, ByVal StartDateInfo As CLS_eSchedulesConfig_Info.CLS_StartDate_Info) As Date
            Try
                ' Floor for the result: anything earlier, including the default Date that GetDate
                ' returns for a missing value, is raised to it before Exclude is applied.
                Dim DateOri As Date = New Date(1900, 1, 1)
                Dim StartDate As Date = DateOri

                With StartDateInfo
                    Select Case .Type
                        Case CLS_eSchedulesConfig_Info.eDateType.BOOKFIELD
                            Try
                                ' BOOKFIELD reads FieldName from the BookName record whose ID
                                ' equals DocumentNumber. The rethrow names the book and field so a
                                ' misconfigured reference can be traced.
                                StartDate = GetDate(.BookName, .FieldName, .DocumentNumber)

                            Catch ex As Exception
                                Throw New Exception(String.Format("Error al recuperar el [{0}.{1}]: {2}", .BookName, .FieldName, ex.Message))
                            End Try
                        Case CLS_eSchedulesConfig_Info.eDateType.PARAMETER
                            StartDate = .StartDate
                        Case CLS_eSchedulesConfig_Info.eDateType.INTERVAL
                            Select Case .IntervalType
                                Case CLS_eSchedulesConfig_Info.eIntervalType.CURRENT_DATE
                                    StartDate = BaseDate
                                Case CLS_eSchedulesConfig_Info.eIntervalType.SPECIFIC_DATE
                                    StartDate = .StartDate
                                Case CLS_eSchedulesConfig_Info.eIntervalType.DAYS
                                    ' DAYS simply shifts BaseDate; a negative IntervalValue such
                                    ' as -7 starts the window a week before today.
                                    StartDate = BaseDate.AddDays(.IntervalValue)
                                Case CLS_eSchedulesConfig_Info.eIntervalType.WEEKS
                                    ' Weeks start on Sunday, since DayOfWeek counts Sunday as 0.
                                    ' For a Wednesday base (DayOfWeek 3) and IntervalValue 0, this
                                    ' adds -3 days, giving the Sunday of the current week.
                                    ' IntervalValue 1 gives the next Sunday and -1 the previous
                                    ' one.
                                    StartDate = BaseDate.AddDays(7 * .IntervalValue - BaseDate.DayOfWeek)
                                Case CLS_eSchedulesConfig_Info.eIntervalType.MONTHS
                                    ' Takes the first day of the base month and shifts it by
                                    ' IntervalValue months. With IntervalValue 0 that is the 1st
                                    ' of the current month; with -1 it is the 1st of the previous
                                    ' month.
                                    StartDate = New Date(BaseDate.Year, BaseDate.Month, 1).AddMonths(.IntervalValue)
                                Case CLS_eSchedulesConfig_Info.eIntervalType.YEARS
                                    StartDate = New Date(BaseDate.Year, 1, 1).AddYears(.IntervalValue)
                            End Select
                    End Select
                End With

                If StartDate < DateOri Then StartDate = DateOri
                ' Exclude makes the start bound exclusive by moving it one day later. Because this
                ' runs after the floor check, the result can be one day above the floor.
                If StartDateInfo.Exclude Then StartDate = StartDate.AddDays(1)
                Return StartDate

            Catch ex As Exception
                Throw New Exception(String.Format("Error al determinar la fecha de inicio: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Mirror of GetStartDate that produces the last day of the chosen period, using
        ''' EndDateInfo.AptEndDate for PARAMETER and SPECIFIC_DATE. Unlike the start, Exclude is
        ''' applied before the floor check, so the result never falls below the floor.
        ''' </summary>
        Function GetEndDate(ByVal BaseDate As Date, ByVal EndDateInfo As CLS_eSchedulesConfig_Info.CLS_EndDate_Info) As Date
            Try
                Dim DateOri As Date = New Date(1900, 1, 1)
                Dim TempDate As Date
                Dim EndDate As Date = DateOri

                With EndDateInfo
                    Select Case .Type
                        Case CLS_eSchedulesConfig_Info.eDateType.BOOKFIELD
                            Try
                                ' Same BOOKFIELD lookup as for the start. The date read is used
                                ' as-is, with no adjustment to the end of its period.
                                EndDate = GetDate(.BookName, .FieldName, .DocumentNumber)

                            Catch ex As Exception
                                Throw New Exception(String.Format("Error al recuperar el [{0}.{1}]: {2}", .BookName, .FieldName, ex.Message))
                            End Try
                        Case CLS_eSchedulesConfig_Info.eDateType.PARAMETER
                            EndDate = .AptEndDate
                        Case CLS_eSchedulesConfig_Info.eDateType.INTERVAL
                            Select Case .IntervalType
                                Case CLS_eSchedulesConfig_Info.eIntervalType.CURRENT_DATE
                                    EndDate = BaseDate
                                Case CLS_eSchedulesConfig_Info.eIntervalType.SPECIFIC_DATE
                                    EndDate = .AptEndDate
                                Case CLS_eSchedulesConfig_Info.eIntervalType.DAYS
                                    EndDate = BaseDate.AddDays(.IntervalValue)
                                Case CLS_eSchedulesConfig_Info.eIntervalType.WEEKS
                                    ' Adding 6 to the Sunday offset lands on Saturday. For a
                                    ' Wednesday base and IntervalValue 0 the shift is 0 - 3 + 6 =
                                    ' 3 days, giving the Saturday that closes the week
                                    ' GetStartDate opens on Sunday.
                                    EndDate = BaseDate.AddDays(7 * .IntervalValue - BaseDate.DayOfWeek + 6)
                                Case CLS_eSchedulesConfig_Info.eIntervalType.MONTHS
                                    ' Finds the last day of the month IntervalValue months away:
                                    ' take the 1st of the base month, move 1 + IntervalValue
                                    ' months, then step back a day. For a mid-month base and
                                    ' IntervalValue 0, this is the 1st of next month minus one
                                    ' day, which is the last day of the current month whatever its
                                    ' length.
                                    TempDate = New Date(BaseDate.Year, BaseDate.Month, 1)
                                    TempDate = TempDate.AddMonths(1 + .IntervalValue)
                                    EndDate = TempDate.AddDays(-1)
                                Case CLS_eSchedulesConfig_Info.eIntervalType.YEARS
                                    ' Same technique for years: the first day of the year
                                    ' IntervalValue + 1 years later, minus one day, is the last
                                    ' day of the target year.
                                    TempDate = New Date(BaseDate.Year, 1, 1)
                                    TempDate = TempDate.AddYears(1 + .IntervalValue)
                                    EndDate = TempDate.AddDays(-1)
                            End Select
                    End Select
                End With

                ' Exclude steps the end back one day, making the bound exclusive; for example, an
                ' end on a Saturday becomes the Friday before.
                If EndDateInfo.Exclude Then EndDate = EndDate.AddDays(-1)
                If EndDate < DateOri Then EndDate = DateOri
                Return EndDate

            Catch ex As Exception
                Throw New Exception(String.Format("Error al determinar la fecha final: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Returns ID_CONFIG, CLAVE and NOMBRE for the one configuration whose ID_CONFIG equals Id,
        ''' resolving this book's table like the other lookups.
        ''' </summary>
        Function GetDate_Types(ByVal Id As Integer) As DataTable
            Try
                Dim TableName As String

                With New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                    TableName = .GetHeaderTableName(BookName)
                End With

                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("El libro [{0}] no esta definido correctamente", BookName))

                Return SqlHelper.ExecuteDatatable(String.Format("SELECT ID_CONFIG, CLAVE, NOMBRE FROM {0} WHERE ID_CONFIG = {1}", TableName, Id), Me.ConnectionString)

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'GetDate_Types()' presentó el siguiente error: {0}.", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Copies the schema with Clone, then imports every row so the result is separate from the
        ''' source table. Decimal columns are retyped to Double first. DataColumn.DataType can only
        ''' change while the table holds no data, so the retype must come before ImportRow. When the
        ''' source has no rows the loops are skipped and Decimal columns keep their type.
        ''' </summary>
        Private Function CloneDatatable(ByVal sourceTable As DataTable) As DataTable
            Try
                Dim dest As DataTable = sourceTable.Clone
                If Not sourceTable Is Nothing Then
                    If sourceTable.Rows.Count > 0 Then
                        For Each column As DataColumn In dest.Columns
                            If column.DataType Is GetType(Decimal) Then
                                column.DataType = GetType(Double)
                            End If
                        Next
                        For i As Integer = 0 To sourceTable.Rows.Count - 1
                            dest.ImportRow(sourceTable.Rows(i))
                        Next
                    End If
                End If

                Return dest

            Catch ex As Exception
                Throw New Exception(String.Format("El método 'CloneDatatable()' presentó el siguiente error: {0}.", ex.Message))
            End Try
        End Function
    End Class

End Namespace
