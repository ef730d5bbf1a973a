Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports Sched = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_eSchedulesConfig_Info

' The schedules' configuration and feeds, and the integrator's configuration, through the
' internal books eSchedulesConfig and eIntegratorConfig (database/) and the SQL Server stand-in.
Public Class SchedulesIntegratorTests

    ''' <summary>
    ''' Helper connection used to create tables and insert raw rows directly, outside the
    ''' data-access classes the tests check.
    ''' </summary>
    Private ReadOnly Data As New CLS_BaseDataObject()

    ''' <summary>
    ''' Loads the shipped configuration before the system connection string is read from the global
    ''' configuration on the next line.
    ''' </summary>
    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        Data.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
    End Sub

    ''' <summary>
    ''' A book registered over a new table of these columns (after its ID_CONFIG), as the schedules' data sources are; returns its name.
    ''' </summary>
    Private Function DataSourceBook(ByVal Columns As String) As String
        ' The name is AGENDA followed by the first 12 hex digits of a GUID, for example
        ' AGENDA3f2a9c01b7de, so each run creates a fresh table and book. The identity column
        ' numbers inserted rows 1, 2, and so on, and later tests use those numbers as ids and
        ' parent ids.
        Dim Name As String = "AGENDA" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Data.ExecuteNonQuery(String.Format("CREATE TABLE {0} (ID_CONFIG INT IDENTITY(1,1) PRIMARY KEY, {1})", Name, Columns), Nothing, Nothing)
        Dim Registry As New CLS_Conf_Bloq()
        ' The book's header table is the new table itself. The tests then pass the book's name as
        ' a schedule data source, and the DAL resolves it through this registration.
        Registry.Insert(New CLS_BookInfo With {.Name = Name, .HeaderTableName = Name})
        Return Name
    End Function

    <Fact>
    Public Sub ScheduleConfigurationIsSavedReadUpdatedAndDeletedLogically()
        Dim Dal As New CLS_eSchedulesConfig_DAL()
        ' The code is unique on every run, so GetId(Code) can match only the row inserted here.
        Dim Code As String = "AG" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim Info As New Sched With {.Code = Code, .Name = "Agenda", .OutOfInterval = True, .AptStartDateTimeOfDay = "08:30", .RefreshDataTime = 30, .AppointmentDataSource = "CITAS"}
        ' The start rule goes back one day by interval. The end rule is a fixed parameter date
        ' with Exclude set, and the assertions below check that both come back unchanged.
        Info.StartDateInfo = New Sched.CLS_StartDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.DAYS, .IntervalValue = -1}
        Info.EndDateInfo = New Sched.CLS_EndDate_Info With {.Type = Sched.eDateType.PARAMETER, .AptEndDate = #1/31/2027#, .Exclude = True}
        Info.AppointmentMapping.Subject = "ASUNTO"
        Info.ResourceMapping.ParentId = "PADRE"
        ' Insert returns the new row's Id, which every read, update and delete below uses.
        Dim Id As Integer = Dal.Insert(Info)

        Dim Read As Sched = Dal.GetEntityObject(Id)
        Assert.Equal(Code, Read.Code)
        Assert.True(Read.OutOfInterval)
        Assert.Equal("08:30", Read.AptStartDateTimeOfDay)
        Assert.Equal(Sched.eIntervalType.DAYS, Read.StartDateInfo.IntervalType)
        Assert.Equal(-1, Read.StartDateInfo.IntervalValue)
        Assert.Equal(Sched.eDateType.PARAMETER, Read.EndDateInfo.Type)
        Assert.Equal(#1/31/2027#, Read.EndDateInfo.AptEndDate)
        Assert.True(Read.EndDateInfo.Exclude)
        Assert.Equal("CITAS", Read.AppointmentDataSource)
        Assert.Equal("ASUNTO", Read.AppointmentMapping.Subject)
        Assert.Equal("PADRE", Read.ResourceMapping.ParentId)
        Assert.Equal(Id, Dal.GetId(Code))

        Read.Name = "Otra"
        ' Update returns the number of rows it changed, so 1 means the configuration was found and
        ' rewritten.
        Assert.Equal(1, Dal.Update(Read))
        Assert.Equal("Otra", Dal.GetEntityObject(Id).Name)

        ' Deletion is logical: GetEntityObject then returns Nothing, but GetId still finds the
        ' code and returns the Id negated. For example, Id 42 reads back as -42, which tells a
        ' deleted configuration apart from an unknown one.
        Dal.Delete(Id)
        Assert.Null(Dal.GetEntityObject(Id))
        Assert.Equal(-Id, Dal.GetId(Code))
    End Sub

    <Fact>
    Public Sub StartAndEndDatesFollowTheirTypeAndInterval()
        Dim Dal As New CLS_eSchedulesConfig_DAL()
        ' 16 December 2026 is a Wednesday, so week boundaries fall on Sunday 13 and Saturday 19.
        Dim Wednesday As Date = #12/16/2026#
        ' A PARAMETER start ignores the reference date and returns the stored StartDate.
        Assert.Equal(#1/5/2026#, Dal.GetStartDate(Wednesday, New Sched.CLS_StartDate_Info With {.Type = Sched.eDateType.PARAMETER, .StartDate = #1/5/2026#}))
        Assert.Equal(Wednesday, Dal.GetStartDate(Wednesday, New Sched.CLS_StartDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.CURRENT_DATE}))
        ' With IntervalValue left at 0, WEEKS starts on the Sunday of the reference date's own
        ' week.
        Assert.Equal(#12/13/2026#, Dal.GetStartDate(Wednesday, New Sched.CLS_StartDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.WEEKS}))
        ' MONTHS with value 1 moves to January 2027. With Exclude the start comes out as 2
        ' January, one day past the month's first.
        Assert.Equal(#1/2/2027#, Dal.GetStartDate(Wednesday, New Sched.CLS_StartDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.MONTHS, .IntervalValue = 1, .Exclude = True}))
        Assert.Equal(#12/19/2026#, Dal.GetEndDate(Wednesday, New Sched.CLS_EndDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.WEEKS}))
        ' Without Exclude a MONTHS end would be the month's last day; with Exclude it comes out as
        ' 30 December instead of 31.
        Assert.Equal(#12/30/2026#, Dal.GetEndDate(Wednesday, New Sched.CLS_EndDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.MONTHS, .Exclude = True}))
        ' YEARS with value 1 ends on the last day of the following year, 31 December 2027.
        Assert.Equal(#12/31/2027#, Dal.GetEndDate(Wednesday, New Sched.CLS_EndDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.YEARS, .IntervalValue = 1}))
    End Sub

    <Fact>
    Public Sub AppointmentsAreTheDataSourceRowsInTheDateWindow()
        Dim Book As String = DataSourceBook("ASUNTO NVARCHAR(50), INICIO DATETIME, FIN DATETIME, NOTA NVARCHAR(50)")
        Dim Today As Date = Date.Today
        ' Four rows relative to today: one tomorrow 10:00-11:00, one from three to two days ago,
        ' one 10 to 11 days ahead, and one open from yesterday to tomorrow.
        For Each Row As Object() In {New Object() {"Mañana", Today.AddDays(1).AddHours(10), Today.AddDays(1).AddHours(11)}, New Object() {"Pasada", Today.AddDays(-3), Today.AddDays(-2)},
                                     New Object() {"Lejana", Today.AddDays(10), Today.AddDays(11)}, New Object() {"Abierta", Today.AddDays(-1), Today.AddDays(1)}}
            ' Parameter names pair with the row's values by position. NOTA gets the same literal
            ' in every row.
            Data.ExecuteNonQuery("INSERT INTO " & Book & " (ASUNTO, INICIO, FIN, NOTA) VALUES (@Asunto, @Inicio, @Fin, 'nota')", {"@Asunto", "@Inicio", "@Fin"}, Row)
        Next
        ' The flyout text refers to NOTA, and the assertion below shows that NOTA comes back as a
        ' column of each appointment row.
        Dim Info As New Sched With {.AppointmentDataSource = Book, .AptStartDateTimeOfDay = "08:30", .FlyoutHtmlText = "<b>@[NOTA]</b>"}
        ' With only this seven-day end rule, only Mañana qualifies. Abierta began yesterday,
        ' Pasada is over, and Lejana starts after day 7.
        Info.EndDateInfo = New Sched.CLS_EndDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.DAYS, .IntervalValue = 7}
        Info.AppointmentMapping = New Sched.CLS_AppointmentMapping_Info With {.AppointmentId = "ID_CONFIG", .Subject = "ASUNTO", .Start = "INICIO", .End = "FIN"}
        Dim Dal As New CLS_eSchedulesConfig_DAL()

        Dim Inside As DataRow = Dal.GetAppointments(Info, Nothing).Rows.Cast(Of DataRow).Single()
        Assert.Equal("Mañana", Inside("EVRERA_AptSubject"))
        ' The stored start is 10:00, but F_APT_MAP_START reads 08:30 tomorrow.
        ' AptStartDateTimeOfDay therefore replaces the start's time of day.
        Assert.Equal(Today.AddDays(1).AddHours(8.5), CDate(Inside("F_APT_MAP_START")))
        Assert.Equal("nota", Inside("NOTA"))

        Info.OutOfInterval = True
        ' OutOfInterval lets in Abierta, which started before the window but ends inside it, while
        ' Pasada still stays out. The second argument adds a condition on the source columns, here
        ' dropping Lejana.
        Assert.Equal({"Abierta", "Mañana"}, Dal.GetAppointments(Info, "ASUNTO <> 'Lejana'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("EVRERA_AptSubject"))).OrderBy(Function(s) s))

        Info.OutOfInterval = False
        ' The window now runs from three days back to one day ahead. Pasada (starting day -3) and
        ' Abierta (day -1) are in, and Mañana, starting tomorrow at 10:00, is not.
        Info.StartDateInfo = New Sched.CLS_StartDate_Info With {.Type = Sched.eDateType.INTERVAL, .IntervalType = Sched.eIntervalType.DAYS, .IntervalValue = -3}
        Info.EndDateInfo.IntervalValue = 1
        Assert.Equal({"Abierta", "Pasada"}, Dal.GetAppointments(Info, Nothing).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("EVRERA_AptSubject"))).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub StatusesLabelsAndResourcesComeFromTheirBooksMapped()
        ' One table serves as the source for statuses, labels, resources and resource statuses.
        Dim Book As String = DataSourceBook("NOMBRE NVARCHAR(50), COLOR INT, PADRE INT")
        ' Uno gets ID_CONFIG 1 with no parent. Dos gets 2, with parent 1.
        Data.ExecuteNonQuery("INSERT INTO " & Book & " (NOMBRE, COLOR, PADRE) VALUES ('Uno', 255, NULL), ('Dos', 65280, 1)", Nothing, Nothing)
        Dim Info As New Sched With {.AppointmentStatusDataSource = Book, .AppointmentLabelDataSource = Book, .ResourceDataSource = Book, .ResourceStatusDataSource = Book}
        Info.AppointmentStatusMapping = New Sched.CLS_AppointmentStatusMapping_Info With {.Id = "ID_CONFIG", .DisplayName = "NOMBRE", .Color = "COLOR"}
        Info.AppointmentLabelMapping = New Sched.CLS_AppointmentLabelMapping_Info With {.Id = "ID_CONFIG", .DisplayName = "NOMBRE"}
        Info.ResourceMapping = New Sched.CLS_ResourceMapping_Info With {.Id = "ID_CONFIG", .DisplayName = "NOMBRE", .ParentId = "PADRE"}
        Info.ResourceStatusMapping = New Sched.CLS_ResourceStatusMapping_Info With {.Id = "ID_CONFIG", .DisplayName = "NOMBRE", .Color = "COLOR"}
        Dim Dal As New CLS_eSchedulesConfig_DAL()

        Dim Statuses As DataTable = Dal.GetAppointmentStatuses(Info)
        ' Each mapped DisplayName column is exposed as F_DESCRIPCION, with rows in insertion
        ' order.
        Assert.Equal({"Uno", "Dos"}, Statuses.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("F_DESCRIPCION"))))
        Assert.Equal(65280, CInt(Statuses.Rows(1)("F_COLOR")))
        ' The label mapping sets no Color, so the result has no F_COLOR column at all rather than
        ' an empty one.
        Assert.False(Dal.GetAppointmentLabels(Info).Columns.Contains("F_COLOR"))
        ' The filter is written against the source column PADRE. The mapped ParentId comes back as
        ' F_TABLE_PARENT_ID.
        Dim Resource As DataRow = Dal.GetResources(Info, "PADRE = 1").Rows.Cast(Of DataRow).Single()
        Assert.Equal("Dos", Resource("F_DESCRIPCION"))
        Assert.Equal(1, CInt(Resource("F_TABLE_PARENT_ID")))
        Assert.Equal(2, Dal.GetResourceStatuses(Info).Rows.Count)

        Info.ResourceDataSource = "NOEXISTE"
        ' A data source name with no registered book makes GetResources throw instead of returning
        ' an empty table.
        Assert.Throws(Of Exception)(Function() Dal.GetResources(Info, Nothing))
    End Sub

    <Fact>
    Public Sub IntegratorConfigurationIsReadByIdAndKeyWithPagesAndSubsetsAndDeletedLogically()
        Dim Dal As New CLS_IntegratorConfig_DAL()
        Dim Key As String = "INT" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim Id As Integer = Dal.Insert(New CLS_IntegratorConfig_Info With {.Key = Key, .Name = "Integrador", .ShowEmailButton = True, .BookName = "CLIENTES", .RefreshDataTime = 30, .AddProcessId = 5})
        Dim PageRow As Guid = Guid.NewGuid()
        ' Pages are inserted out of order: Segunda has OrderIndex 2 and Primera has 1. The page
        ' detail row is tied to Segunda through PageRow, and the subset is tied to the
        ' configuration key.
        Data.ExecuteNonQuery("INSERT INTO eIntegratorPage (RowId, ConfigurationKey, Name, OrderIndex, PageType, RelationType) VALUES (@Row, @Key, 'Segunda', 2, 0, 0), (@Row2, @Key, 'Primera', 1, 1, 1);" &
                             "INSERT INTO eIntegratorPageDet (RowId, ParentFieldName, FieldName) VALUES (@Row, 'CLAVE', 'CLIENTE');" &
                             "INSERT INTO eIntegratorSubset (ConfigurationKey, SubsetKey, SubsetName) VALUES (@Key, 'SUB1', 'Activos')", {"@Row", "@Row2", "@Key"}, {PageRow, Guid.NewGuid(), Key})

        Dim ById As CLS_IntegratorConfig_Info = Dal.GetIntegratorConfig(Id)
        Assert.Equal(Key, ById.Key)
        Assert.True(ById.ShowEmailButton)
        ' UseSchedule was never set, so it reads back as False.
        Assert.False(ById.UseSchedule)
        Assert.Equal(30, ById.RefreshDataTime)
        ' Pages come back sorted by OrderIndex, not by insertion, so Primera is first.
        Assert.Equal({"Primera", "Segunda"}, ById.Pages.Select(Function(p) p.Name))
        Assert.Equal(CLS_IntegratorPage_Info.ePageType.QUERY, ById.Pages(0).PageType)
        ' Pages(1) is Segunda, whose detail row supplies its only field relation.
        Assert.Equal("CLIENTE", ById.Pages(1).FieldsRelations.Single().FieldName)
        Assert.Equal("SUB1", ById.Subsets.Single().SubsetKey)
        Assert.Equal(Id, Dal.GetIntegratorConfig(Key).Id)
        Assert.Equal(Id, Dal.GetId(Key))
        ' GetSimpleReport returns a DataTable whose Id and Clave columns hold the configuration's
        ' id and key.
        Assert.Equal(Key, Dal.GetSimpleReport().Select("Id = " & Id).Single()("Clave"))

        ById.Name = "No se guarda"
        ById.EditProcessId = 7
        ' SaveBindingProcessButtons writes only the process ids. The name change is not saved, and
        ' EditProcessId 7 is, as the next reads confirm.
        Assert.Equal(1, Dal.SaveBindingProcessButtons(ById))
        Dim Saved As CLS_IntegratorConfig_Info = Dal.GetIntegratorConfig(Id)
        Assert.Equal("Integrador", Saved.Name)
        Assert.Equal(7, Saved.EditProcessId)

        ' Deleting by key is logical and returns 1. Afterwards GetId returns the Id negated, as it
        ' does for schedules.
        Assert.Equal(1, Dal.Delete(Key))
        Assert.Null(Dal.GetIntegratorConfig(Id))
        Assert.Equal(-Id, Dal.GetId(Key))
        ' Once the configuration is deleted, saving the process buttons through its key changes no
        ' rows and returns 0.
        Assert.Equal(0, Dal.SaveBindingProcessButtons(Dal.GetIntegratorConfig(Key)))
    End Sub

End Class
