Imports System.Data.SqlClient
Imports System.IO
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

' The client configuration with its images, and the ribbon tree, through the Welravia
' business classes and the SQL Server stand-in. Alone: a test holds a transaction in the shared
' SqlHelper.CHKConnections.
<Collection("Sin paralelo")>
Public Class WelraviaConfigurationTests

    ''' <summary>
    ''' Ten hex characters of a fresh GUID; xUnit builds a new class instance for each test, so user
    ''' names, codes and server names differ from rows left by earlier tests or runs.
    ''' </summary>
    Private ReadOnly Suffix As String = Guid.NewGuid().ToString("N").Substring(0, 10)
    Private ReadOnly Config As CLS_ClientConfiguration

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        ' Created only after UseShippedConfig has run, so the business object is built under that
        ' configuration.
        Config = New CLS_ClientConfiguration()
    End Sub

    ''' <summary>
    ''' The general configuration row, saved first when there is none.
    ''' </summary>
    Private Function GeneralConfig() As CLS_WelraviaConfigurationInfo
        If Config.GetConfig() Is Nothing Then
            ' Empty strings and es-MX are only enough to create a general row when the database
            ' has none; the tests overwrite the fields they check.
            Config.Save(New CLS_WelraviaConfigurationInfo With {.SmtpServer = "", .CultureFormat = "es-MX", .ProxyServer = "", .ProxyDomain = "", .UserName = ""})
        End If
        ' Read back rather than returning the object just saved, so the caller gets the row as
        ' stored, Id included.
        Return Config.GetConfig()
    End Function

    <Fact>
    Public Sub ConfigurationRoundTripsPerUserAndTogglesTheOptionType()
        Dim info As CLS_WelraviaConfigurationInfo = GeneralConfig()
        With info
            ' The Suffix in the server name makes the read-back below prove this run's save, not a
            ' value left from an earlier one.
            .SmtpServer = "smtp." & Suffix : .SmtpPort = 2525 : .SmtpSSL = True : .SmtpLogin = "correo" : .SmtpPass = "secreto"
            .IsProxy = True : .ProxyServer = "proxy.local" : .ProxyPort = 3128 : .Theme = "Office 2019" : .CultureFormat = "es-ES"
            .IsTraining = True : .BackupFrecuency = CLS_WelraviaConfigurationInfo.backupsFrecuency.PorDia : .BackupNotification = True
        End With
        ' info came from GetConfig and carries its Id, so this save goes to the existing general
        ' row (the Id check below confirms it) and is expected to return 1.
        Assert.Equal(1, Config.Save(info))
        Dim read As CLS_WelraviaConfigurationInfo = Config.GetConfig()
        Assert.Equal(info.Id, read.Id)
        ' Tuples compare field by field, so one assertion checks several columns and shows all of
        ' them on a mismatch.
        Assert.Equal(("smtp." & Suffix, 2525, True, "secreto"), (read.SmtpServer, read.SmtpPort, read.SmtpSSL, read.SmtpPass))
        Assert.Equal((True, "proxy.local", 3128), (read.IsProxy, read.ProxyServer, read.ProxyPort))
        Assert.Equal(("Office 2019", "es-ES", True), (read.Theme, read.CultureFormat, read.IsTraining))
        Assert.Equal((CLS_WelraviaConfigurationInfo.backupsFrecuency.PorDia, True), (read.BackupFrecuency, read.BackupNotification))

        Dim user As String = "cf" & Suffix
        ' A second row, keyed by user name; Theme is not set here, and the read-back expects the
        ' default theme string.
        Assert.Equal(1, Config.Save(New CLS_WelraviaConfigurationInfo With {.UserName = user, .SmtpServer = "smtp.usuario", .CultureFormat = "", .ProxyServer = "", .ProxyDomain = ""}))
        Dim own As CLS_WelraviaConfigurationInfo = Config.GetConfig(user)
        Assert.Equal(("smtp.usuario", user, "DevExpress Style"), (own.SmtpServer, own.UserName, own.Theme))
        ' A user with no row of their own gets the general row, the same one returned when no user
        ' is given.
        Assert.Equal(info.Id, Config.GetConfig("nadie" & Suffix).Id)
        Assert.Equal(info.Id, Config.GetConfig().Id)
        Assert.True(Config.UpdateTrainingProject(read.LastProductionProjectId))

        ' UpdateOptionTypeId flips the value between 0 and 1 and returns the new one: starting
        ' from 0 it returns 1, GetOptionType then reads 1, and the second call returns 0, leaving
        ' the setting as the test found it.
        Dim optionType As Integer = Config.GetOptionType()
        Assert.Equal(1 - optionType, Config.UpdateOptionTypeId())
        Assert.Equal(1 - optionType, Config.GetOptionType())
        Assert.Equal(optionType, Config.UpdateOptionTypeId())
    End Sub

    <Fact>
    Public Sub ANewConfigurationSavedInTheCallersTransactionLeavesItToCommit()
        Dim connectionString As String = LORVAVEX.EVRERA.GLOBAL.CONFIG.WelraviaConnectionString
        Dim user As String = "tx" & Suffix
        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Dim transaction As SqlTransaction = connection.BeginTransaction()
            ' Registers this connection and open transaction under the connection string Save will
            ' use, so Save runs inside the caller's transaction instead of its own.
            SqlHelper.CHKConnections = New Dictionary(Of String, Tuple(Of SqlConnection, SqlTransaction)) From {{connectionString, Tuple.Create(connection, transaction)}}
            Try
                Assert.Equal(1, Config.Save(New CLS_WelraviaConfigurationInfo With {.UserName = user, .SmtpServer = "", .CultureFormat = "", .ProxyServer = "", .ProxyDomain = ""}))
                ' The commit here is what makes the row permanent; the test expects Save to leave
                ' it to the caller.
                transaction.Commit()
            Finally
                ' Cleared in Finally so later tests, run one at a time in this collection, do not
                ' pick up a disposed connection.
                SqlHelper.CHKConnections = Nothing
            End Try
        End Using
        ' Read on a new connection after the Using block has closed this one, so it proves the row
        ' survived the commit.
        Assert.Equal(user, Config.GetConfig(user).UserName)
    End Sub

    <Fact>
    Public Sub BackgroundAndLogoImagesAreStoredAndPublished()
        GeneralConfig()
        ' With no image stored, the published name falls back to a logo.jpg file that must exist
        ' on disk.
        Config.ClearImage()
        Dim defaultImage As String = Config.GetPublishedImageName(Config.GetConfig())
        Assert.EndsWith("logo.jpg", defaultImage)
        Assert.True(File.Exists(defaultImage))

        Dim image As Byte() = {1, 2, 3, 4, 5}
        ' Only the file name of the given path is used: the bytes are published as fondo plus the
        ' suffix plus .png in the current directory, as the next assertions show.
        Assert.True(Config.InstallBackgroundImage(image, "C:\img\fondo" & Suffix & ".png"))
        Dim published As String = Config.GetPublishedImageName(Config.GetConfig())
        Try
            Assert.Equal(Path.Combine(Environment.CurrentDirectory, "fondo" & Suffix & ".png"), published)
            Assert.Equal(image, File.ReadAllBytes(published))
            ' A second install while a background is already stored returns False.
            Assert.False(Config.InstallBackgroundImage({9}, "C:\img\otro.png"))
        Finally
            ' Deletes the published copy even when an assertion above fails.
            File.Delete(published)
        End Try

        Config.ClearLogoImage()
        Dim logoFile As String = Path.GetTempFileName()
        File.WriteAllBytes(logoFile, {7, 8, 9})
        Assert.True(Config.InstallLogoImage(logoFile))
        ' The logo bytes are stored, while the published logo name is the path that was installed.
        Assert.Equal(New Byte() {7, 8, 9}, Config.GetLogoFileData())
        Assert.Equal(logoFile, Config.GetPublishedLogoImageName(Config.GetConfig()))
        File.Delete(logoFile)
        ' Leaves no background or logo configured for other tests.
        Config.ClearImage()
        Config.ClearLogoImage()
    End Sub

    <Fact>
    Public Sub RibbonTreeIsBuiltOnceReadBackAndItsEmptyGroupsAndPagesRemoved()
        Dim ribbon As New CLS_RibbonConfiguration()
        Dim code As String = "RIB" & Suffix
        Dim page As Integer = ribbon.RibbonAddPage("Ventas", code)
        Dim group As Integer = ribbon.RibbonAddGroup(page, 0, "Facturas", code)
        ribbon.RibbonAddItems(group, New List(Of String) From {"Alta", "Consulta"}, code)
        ' Adding the same page or group again returns the existing id instead of a new row; the
        ' repeated group call with order 4 updates the group's order, as checked below.
        Assert.Equal(page, ribbon.RibbonAddPage("Ventas", code))
        Assert.Equal(group, ribbon.RibbonAddGroup(page, 4, "Facturas", code))
        ' The same items in the opposite order create no duplicates but reorder them: Alta moves
        ' from position 0 to 1, and its Order reads 1 below.
        ribbon.RibbonAddItems(group, New List(Of String) From {"Consulta", "Alta"}, code)
        ' A page of menu options, found by their names among the options of a registered program.
        Dim data As New CLS_BaseDataObject()
        ' Registers program 4520 so its menu options can be found by name.
        data.ExecuteNonQuery("INSERT INTO Welravia_WebModule_4520 (ProgramaId) VALUES (@Programa)", {"@Programa"}, {4520})
        Dim options As New Dictionary(Of String, Integer)
        For Each name In {"wv_Ventas", "wv_Compras", "wv_Inventario"}
            ' SCOPE_IDENTITY returns the new option's id, kept to compare against MenuOptionId of
            ' the ribbon rows.
            options(name & Suffix) = CInt(data.ExecuteScalar("INSERT INTO Welravia_OptionMenu (MenuItemDescription, ProgramaId, ProgramCode) VALUES (@Nombre, @Programa, @Codigo); SELECT SCOPE_IDENTITY()",
                                                             {"@Nombre", "@Programa", "@Codigo"}, {name & Suffix, 4520, code}))
        Next
        ' Adds one page, one group under it and one item per option name; with Ventas and Facturas
        ' that gives two pages (type 2), two groups (type 3) and five items (type 5), the counts
        ' checked below.
        Assert.True(ribbon.CreateRibbonPageOptions("Menu" & Suffix, options.Keys.ToList(), code))

        Dim rows = ribbon.GetSimpleTable().Rows.Cast(Of DataRow).Where(Function(Row) Row("ProgramCode").ToString = code).ToList()
        Assert.Equal({2, 2, 3, 3, 5, 5, 5, 5, 5}, rows.Select(Function(Row) CInt(Row("ItemType"))).OrderBy(Function(T) T).ToArray())
        ' The option items sorted by Order must give the option ids in the order the names were
        ' passed.
        Assert.Equal(options.Values, rows.Where(Function(Row) options.ContainsKey(Row("Descripcion").ToString)).OrderBy(Function(Row) CInt(Row("Order"))).Select(Function(Row) CInt(Row("MenuOptionId"))))
        Assert.Equal(4, ribbon.RibbonGetElementById(group).Order)
        Dim items = rows.Where(Function(Row) CInt(Row("ItemType")) = 5).ToDictionary(Function(Row) Row("Descripcion").ToString, Function(Row) CInt(Row("Id")))
        Assert.Equal(1, ribbon.RibbonGetElementById(items("Alta")).Order)
        ' Looking up the item description Consulta yields exactly one page row, and it belongs to
        ' this code.
        Assert.Equal(code, CStr(Assert.Single(CType(ribbon.GetPageConfiguration("Consulta", code), DataTable).Rows.Cast(Of DataRow))("ProgramCode")))

        ribbon.RibbonRemoveItems(items.Values.ToList())
        ' Removing every item leaves both groups and pages empty, so this call removes them and no
        ' row with this code is left.
        ribbon.RibbonRemoveEmtyPagesAndGroups()
        Assert.DoesNotContain(ribbon.GetSimpleTable().Rows.Cast(Of DataRow), Function(Row) Row("ProgramCode").ToString = code)
    End Sub

End Class
