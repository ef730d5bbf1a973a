Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

' The contact directories' configurations in the internal book iDirectoryConfig, and the default
' directory with its book of end users, through the business class, the book registry and the SQL Server
' stand-in. Its names come from the lb.a stand-in, so they are the keys' numbers. In the collection of
' the other book tests, which hold a transaction in the shared SqlHelper.CHKConnections.
<Collection("gUsuario")>
Public Class ContactDirectoryTests

    Private ReadOnly Directories As CLS_ContactDirectoryConfigBAL

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        Directories = New CLS_ContactDirectoryConfigBAL()
    End Sub

    <Fact>
    Public Sub GetOrInstallDefaultDirectoryInstallsTheDirectoryOnce()
        Dim Id As Integer = Directories.GetOrInstallDefaultDirectory()
        Assert.True(Id > 0)
        Assert.Equal(Id, Directories.GetOrInstallDefaultDirectory())

        Dim Config As CLS_ContactDirectoryConfigInfo = Directories.GetDefaultDirectoryConfig()
        Assert.Equal(Id, Config.Id)
        Assert.Equal(New CLS_Book().GetId("1292865563"), Config.BookId)
        Assert.Single(Directories.FindBy(New CLS_ContactDirectoryConfigInfo With {.Code = Config.Code}))
        Assert.Single(New CLS_Book().FindBy(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = "1292865563"}))
    End Sub

    <Fact>
    Public Sub SaveStoresAValidConfigurationAndRefusesOneWithoutBookOrWithAnotherOnesCode()
        Dim Code As String = "DIR" & Guid.NewGuid().ToString("N")
        Dim Config As New CLS_ContactDirectoryConfigInfo With {.Code = Code, .Name = "Clientes", .BookId = 1, .IsPublic = True}
        Config.Id = Directories.Save(Config)
        Assert.True(Config.Id > 0)
        Config.Name = "Proveedores"
        Assert.Equal(1, Directories.Save(Config))
        Assert.Equal("Proveedores", Directories.GetDirectoryConfig(Code).Name)
        Assert.True(Directories.GetDirectoryConfig(Config.Id).IsPublic)

        Assert.Equal(0, Directories.Save(New CLS_ContactDirectoryConfigInfo With {.Code = Code, .Name = "Otro", .BookId = 1}))
        Assert.Equal(0, Directories.Save(New CLS_ContactDirectoryConfigInfo With {.Code = Code & "X", .Name = "Otro"}))
        Assert.Equal(Config.Id, Directories.GetId(Code))
    End Sub

End Class
