Imports System.Web.Services.Protocols
Imports LicenseStandIn
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

' The activity log and its statistics, menu permissions, module variables, option types
' and the product version, through the Welravia business classes and the SQL Server stand-in.
Public Class WelraviaTests

    ''' <summary>
    ''' Per-test suffix that keeps log messages, permission holders, module names and option types
    ''' of this run apart from others.
    ''' </summary>
    Private ReadOnly Suffix As String = Guid.NewGuid().ToString("N").Substring(0, 10)

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
    End Sub

    <Fact>
    Public Sub BitacoraWritesTheLogAndStatisticsRowsReadsThemByDateAndCleansOldOnes()
        ' A random id of at least 1,000,000 makes a clash with other runs unlikely; the reports
        ' below filter by this id.
        Dim user As New CLS_ELEMENTO With {.Id = New Random().Next(1000000, Integer.MaxValue), .Login = "lg" & Suffix, .Iniciales = "LG"}
        Dim bitacora As New CLS_Bitacora()
        Dim message As String = "Log " & Suffix
        ' Returns the id of the new log entry; the same call also writes a statistics row, checked
        ' below.
        Dim id As Integer = bitacora.PushBitacora(user, CLS_BitacoraInfo.eType.Form, message, "frmPrueba", CLS_OptionTypeInfo.eMinetraElement.Vista)

        ' Filtered by date range, entry type and a text found in the message, so exactly this
        ' run's entry comes back.
        Dim entry As CLS_BitacoraInfo = Assert.Single(bitacora.GetBitacora(Today, Today, CLS_BitacoraInfo.eType.Form, Suffix))
        Assert.Equal(id, entry.Id)
        Assert.Equal(("frmPrueba", CInt(CLS_OptionTypeInfo.eMinetraElement.Vista), user.Login), (entry.FormBita, entry.ElmtBita, entry.UsrNameBita))
        Dim statistics As DataRow = Assert.Single(New CLS_BaseDataObject().ExecuteDatatable("SELECT FormBita, ElmtBita FROM Corp_BitacoraEstadisticas WHERE DescBita = @Message", {"@Message"}, {message}).Rows.Cast(Of DataRow))
        Assert.Equal(("frmPrueba", 2), (statistics("FormBita").ToString, CInt(statistics("ElmtBita"))))

        ' A different type, or a date range that ends yesterday, both exclude today's entry.
        Assert.Empty(bitacora.GetBitacora(Today, Today, CLS_BitacoraInfo.eType.Login, Suffix))
        Assert.Empty(bitacora.GetBitacora(Today.AddDays(-2), Today.AddDays(-1), CLS_BitacoraInfo.eType.Form, Suffix))
        Assert.Equal(id, CInt(Assert.Single(bitacora.GetSimpleReport(Today, Today, user.Id.ToString).Rows.Cast(Of DataRow))("Id")))
        Assert.True(bitacora.ExisteEnBitacora(Today, Today, CLS_BitacoraInfo.eType.Form))

        Dim data As New CLS_BaseDataObject()
        ' Inserted directly with a date 40 days back so there is a row older than the 30-day
        ' limit; the 40-day report now has two rows.
        data.InsertRow("Welravia_Bitacora", {"UserBita", "FhaBita", "TipoBita", "DescBita"}, {user.Id, Today.AddDays(-40), 1, "viejo"})
        Assert.Equal(2, bitacora.GetSimpleReport(Today.AddDays(-40), Today, user.Id.ToString).Rows.Count)
        Assert.True(bitacora.SpaceUsed(30) > 0)
        ' CleanBitacora(30) removes only rows older than 30 days: SpaceUsed(30) drops to 0, while
        ' today's entry is still reported.
        Assert.True(bitacora.CleanBitacora(30))
        Assert.Equal(0.0F, bitacora.SpaceUsed(30))
        Assert.Equal(id, CInt(Assert.Single(bitacora.GetSimpleReport(Today.AddDays(-40), Today, user.Id.ToString).Rows.Cast(Of DataRow))("Id")))
    End Sub

    <Fact>
    Public Sub MenuPermitionsAreKeptOncePerHolderAndItemAndReadByUserPositionAndGroup()
        Dim menu As New CLS_MenuPermitions()
        Dim initials As String = "U" & Suffix, position As String = "P" & Suffix, group As String = "G" & Suffix
        Assert.True(menu.SaveMenuPermition(initials, 1, True))
        menu.SaveMenuPermition(initials, 2, True)
        ' Saving item 2 a second time keeps a single row per holder and item with the last value,
        ' False, as read below.
        menu.SaveMenuPermition(initials, 2, False)
        menu.SavePositionMenuPermition(position, 3, True)
        menu.SaveGroupMenuPermition(group, 4, False)

        Dim byUser As DataTable = menu.GetMenuPermitionsByUser(initials)
        Assert.Equal({(1, True), (2, False)}, byUser.Rows.Cast(Of DataRow).Select(Function(Row) (CInt(Row("ItemId")), CBool(Row("Permiso")))).ToArray())
        Assert.Equal(3, CInt(Assert.Single(menu.GetMenuPermitionByPositionCode(position).Rows.Cast(Of DataRow))("ItemId")))
        Assert.False(CBool(Assert.Single(menu.GetMenuPermitionByGroupCode(group).Rows.Cast(Of DataRow))("Permiso")))
        ' Merges the user's items 1 and 2, the position's item 3 and the group's item 4 into one
        ' table.
        Assert.Equal({1, 2, 3, 4}, menu.GetAllUserPermitions(initials, position, group).Rows.Cast(Of DataRow).Select(Function(Row) CInt(Row("ItemId"))).ToArray())

        ' Sets every permission of the user to True; the group's permission stays False.
        Assert.True(menu.ActivateMenuForUser(initials))
        Assert.All(menu.GetMenuPermitionsByUser(initials).Rows.Cast(Of DataRow), Sub(Row) Assert.True(CBool(Row("Permiso"))))
        Assert.False(CBool(Assert.Single(menu.GetMenuPermitionByGroupCode(group).Rows.Cast(Of DataRow))("Permiso")))
    End Sub

    <Fact>
    Public Sub ModuleVariablesAreSavedFoundAndDeleted()
        Dim variables As New CLS_ModuleVariablesBAL()
        Dim moduleName As String = "MOD" & Suffix
        Assert.Equal(1, variables.Insert(New CLS_ModuleVariablesInfo With {.ModuleName = moduleName, .VariableName = "Folio", .Description = "Folio", .Type = "Numero", .Mode = "Entrada"}))
        variables.Insert(New CLS_ModuleVariablesInfo With {.ModuleName = moduleName, .VariableName = "Total", .Type = "Numero", .Mode = "Salida"})
        ' Update finds the variable by module and variable name and changes its description and
        ' type.
        Assert.Equal(1, variables.Update(New CLS_ModuleVariablesInfo With {.ModuleName = moduleName, .VariableName = "Folio", .Description = "Folio de venta", .Type = "Texto", .Mode = "Entrada"}))

        ' findBy matches on the fields that are set; after the update only Folio has type Texto,
        ' and its creation date is today.
        Dim found As CLS_ModuleVariablesInfo = Assert.Single(variables.findBy(New CLS_ModuleVariablesInfo With {.ModuleName = moduleName, .Type = "Texto"}))
        Assert.Equal(("Folio", "Folio de venta", Today), (found.VariableName, found.Description, found.CreateDate.Date))
        Assert.Equal(2, variables.GetSimpleHelpTable(moduleName).Rows.Count)
        Assert.Equal(1, variables.Delete(found))
        ' After deleting Folio, only Total is left in the module.
        Assert.Equal("Total", Assert.Single(variables.findBy(New CLS_ModuleVariablesInfo With {.ModuleName = moduleName})).VariableName)
    End Sub

    <Fact>
    Public Sub OptionTypesAreSavedFoundAndReadByIdOrName()
        Dim optionTypes As New CLS_OptionType()
        Dim name As String = "OPT" & Suffix
        ' Saving a new object returns the new id, while saving an existing one below returns 1.
        Dim id As Integer = optionTypes.Save(New CLS_OptionTypeInfo With {.OptionType = name, .Path = "C:\Minetra\Libros", .Icon = "libro.ico"})
        Assert.Equal(id, optionTypes.GetId(name))
        Dim saved As CLS_OptionTypeInfo = optionTypes.GetEntityObject(id)
        saved.Path = "D:\Libros"
        Assert.Equal(1, optionTypes.Save(saved))
        Assert.Equal("D:\Libros", optionTypes.GetEntityObject(name).Path)
        Assert.Equal(id, Assert.Single(optionTypes.FindBy(New CLS_OptionTypeInfo With {.OptionType = name, .Icon = "libro.ico"})).Id)
        ' FindBy requires every set field to match, so a different icon finds nothing.
        Assert.Empty(optionTypes.FindBy(New CLS_OptionTypeInfo With {.OptionType = name, .Icon = "otro.ico"}))
        Assert.Equal(0, optionTypes.GetId("OPT ninguno"))
        ' A null argument is refused with a plain Exception whose message contains Invalid
        ' Argument.
        Assert.Contains("Invalid Argument", Assert.Throws(Of Exception)(Function() optionTypes.Save(Nothing)).Message)
    End Sub

    <Fact>
    Public Sub ProductVersionIsStoredAlthoughTheLicenceServiceRefusesIt()
        LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode = "12"
        Dim proxy As New CLS_LicenseServiceProxy()
        ' Listens on the port of the service URL the client proxy is built with, so the proxy's
        ' calls reach this service.
        Dim servicio As New ServicioLicencias(New Uri(New LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService.Service().Url).Port)
        servicio.Start()
        Try
            Assert.False(proxy.LicenseServiceActive())
            ' The service refuses the version update with a SOAP fault, yet the version is still
            ' stored locally below.
            Assert.Throws(Of SoapException)(Function() proxy.UpdateProjectVersion(12, "5.2.2.2"))

            Dim products As New Welravia.BusinessLayer.CLS_ProductInfo()
            ' Saving with no argument stores the current version as four dotted numbers and
            ' returns a positive id.
            Dim id As Integer = products.Save()
            Assert.True(id > 0)
            Assert.Matches("^\d+\.\d+\.\d+\.\d+$", products.GetEntityObject().WelraviaVersion)
            Dim info = products.GetEntityObject()
            info.WelraviaVersion = "VER." & Suffix
            Assert.Equal(1, products.Save(info))
            ' Id is compared as a Long; an update returns 1 and keeps the id from the first save.
            Assert.Equal((CLng(id), "VER." & Suffix), (products.GetEntityObject().Id, products.GetEntityObject().WelraviaVersion))
        Finally
            ' Stops the service even when an assertion fails.
            servicio.Stop()
        End Try
    End Sub

End Class
