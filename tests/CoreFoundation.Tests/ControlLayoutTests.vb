Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks

' Control layouts in the internal book eControlLayout (its fixed header table), through the
' business class, Functions.InsertinBook/UpdateinBook and the SQL Server stand-in. The session user
' (gUsuario) is shared with UserTests and BookTests.
<Collection("gUsuario")>
Public Class ControlLayoutTests

    Private ReadOnly Layouts As New CLS_eControlLayout_BAL()
    ''' <summary>
    ''' Each test gets a new instance and so its own form name, so layouts from other tests or runs
    ''' never match.
    ''' </summary>
    Private ReadOnly Form As String = "FORM" & Guid.NewGuid().ToString("N")

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        Layouts.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
    End Sub

    Private Function Layout(ByVal Xml As String) As CLS_eControlLayout_Info
        ' Every layout in these tests uses the same form, the layout "Grid" and an empty extra
        ' key.
        Return New CLS_eControlLayout_Info With {.FormName = Form, .LayoutName = "Grid", .ExtraKey = "", .LayoutXml = Xml}
    End Function

    <Fact>
    Public Sub GetLayoutXmlGivesTheUsersLayoutElseTheDefaultAndTheDefaultInDesignMode()
        Layouts.SaveDefaultLayout(Layout("<default/>"))
        Layouts.SaveUserLayout("ANA", Layout("<ana/>"))

        LORVAVEX.EVRERA.GLOBAL.gUsuario = New CLS_ELEMENTO With {.Login = "ANA"}
        ' A user who has a layout of their own gets it.
        Assert.Equal("<ana/>", Layouts.GetLayoutXml(Form, "Grid", ""))
        ' DesignMode is global, so it is reset in Finally to keep later tests from reading
        ' defaults.
        ModFunciones.DesignMode = True
        Try
            Assert.Equal("<default/>", Layouts.GetLayoutXml(Form, "Grid", ""))
        Finally
            ModFunciones.DesignMode = False
        End Try
        LORVAVEX.EVRERA.GLOBAL.gUsuario = New CLS_ELEMENTO With {.Login = "LUIS"}
        ' A user without their own layout falls back to the default.
        Assert.Equal("<default/>", Layouts.GetLayoutXml(Form, "Grid", ""))
    End Sub

    <Fact>
    Public Sub SavingALayoutAgainUpdatesItsRowAndDateAndKeepsEachUsersApart()
        ' With nothing saved for the form, the change date returned is 1900-01-01.
        Assert.Equal(New Date(1900, 1, 1), Layouts.GetLayout_Fha_cambio(Form, "Grid", "", True))
        Dim DefaultId As Integer = Layouts.SaveDefaultLayout(Layout("<v1/>"))
        Dim UserId As Integer = Layouts.SaveUserLayout("ANA", Layout("<ana/>"))
        Dim Saved As Date = Layouts.GetLayout_Fha_cambio(Form, "Grid", "", True)

        ' Saving the same layout again returns the same id, so the existing row is updated.
        Assert.Equal(DefaultId, Layouts.SaveDefaultLayout(Layout("<v2/>")))
        Assert.Equal(UserId, Layouts.SaveUserLayout("ANA", Layout("<ana2/>")))
        Assert.Equal("<v2/>", Layouts.GetEntityObject(DefaultId).LayoutXml)
        ' The new date is compared with >= because two saves close together can carry the same
        ' timestamp.
        Assert.True(Layouts.GetLayout_Fha_cambio(Form, "Grid", "", True) >= Saved)
        Assert.Equal(UserId, Layouts.GetUserLayoutId("ANA", Form, "Grid", ""))
        Assert.False(Layouts.ExistsUserLayout("LUIS", Form, "Grid", ""))
        Assert.True(Layouts.ExistsDefaultLayout(Form, "Grid", ""))
        ' Default and user layouts are separate rows.
        Assert.NotEqual(DefaultId, UserId)

        ' A user's layouts of two extra keys are two rows; each keeps its own XML and the user's login.
        Dim Branch As CLS_eControlLayout_Info = Layout("<suc1/>")
        Branch.ExtraKey = "SUC1"
        ' The same user and form with another ExtraKey is another row, with its own id.
        Dim Suc1 As Integer = Layouts.SaveUserLayout("IBANA", Branch)
        Branch.ExtraKey = "SUC2" : Branch.LayoutXml = "<suc2/>"
        Assert.NotEqual(Suc1, Layouts.SaveUserLayout("IBANA", Branch))
        Assert.Equal("<suc1/>", Layouts.GetUserLayout("IBANA", Form, "Grid", "SUC1").LayoutXml)
        Assert.Equal("IBANA", Layouts.GetEntityObject(Suc1).UserLogin)
    End Sub

End Class
