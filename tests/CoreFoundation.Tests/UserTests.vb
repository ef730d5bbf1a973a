Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

' C1: users and their groups, through ABCP.BusinessLayer.CLS_User on the SQL Server stand-in.
Public Class UserTests

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
    End Sub

    <Fact>
    Public Sub SavesAUserWithItsGroupsAndFindsItByLoginAndId()
        Dim users As New CLS_User
        Dim login As String = "u" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim id As Integer = users.Save(New CLS_UserInfo With {.Initials = login.Substring(0, 10), .Name = "Ana Pérez", .Login = login, .Password = "clave",
            .Email = "ana@example.com", .UseMail = True, .MemberOf = New List(Of CLS_RelGroupUserInfo) From {New CLS_RelGroupUserInfo With {.GroupId = 1, .CreateDate = Now, .CreateUser = 1}}})

        Assert.True(id > 0)
        Assert.Equal(id, users.GetEntityObject(login).Id)
        Dim found As CLS_UserInfo = users.GetEntityObject(id)
        Assert.Equal("Ana Pérez", found.Name)
        Assert.True(found.UseMail)
        Assert.Equal("ADMIN", users.GetGroupsForUser(id).Single().ClaveGroup)

        found.Name = "Ana P."
        Assert.Equal(id, users.Save(found))
        Assert.Equal("Ana P.", users.GetUser(found.Initials).Name)
    End Sub

    <Fact>
    Public Sub EmptyInitialsOrLoginAreRefused()
        Dim users As New CLS_User
        Assert.Equal("El campo de iniciales no puede quedar vacio.", Assert.Throws(Of Exception)(Function() users.Save(New CLS_UserInfo With {.Login = "x"})).Message)
        Assert.Equal("El nombre de usuario no puede estar vacio.", Assert.Throws(Of Exception)(Function() users.Save(New CLS_UserInfo With {.Initials = "X"})).Message)
    End Sub

    <Fact>
    Public Sub CreateAdminUserCreatesOnceThenChangesThePassword()
        Dim users As New CLS_User
        Dim initials As String = Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim id As Integer = users.CreateAdminUser("Administrador", initials, "admin@example.com", "admin" & initials, "uno")

        Dim admin As CLS_UserInfo = users.GetEntityObject(id)
        Assert.Equal("1111111", admin.Days)
        Assert.Equal(1, users.GetGroupsForUser(id).Single().GroupId)
        Assert.Equal(id, users.CreateAdminUser("Administrador", initials, "admin@example.com", "admin" & initials, "dos"))
        Assert.Equal("dos", users.GetEntityObject(id).Password)
    End Sub

End Class
