Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables

' Users and their groups (CLS_User), super users (CLS_SuperUser), the session user's
' environment variables, on the SQL Server stand-in.
<Collection("gUsuario")>
Public Class UserTests

    ''' <summary>
    ''' Only the configuration is loaded. The user classes open their own connections.
    ''' </summary>
    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
    End Sub

    <Fact>
    Public Sub SavesAUserWithItsGroupsAndFindsItByLoginAndId()
        Dim users As New CLS_User
        ' The login is "u" plus 12 hex digits, and the initials are its first 10 characters, which
        ' keeps both unique.
        Dim login As String = "u" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' The user joins group 1 through MemberOf, and Save stores that membership along with the
        ' user.
        Dim id As Integer = users.Save(New CLS_UserInfo With {.Initials = login.Substring(0, 10), .Name = "Ana Pérez", .Login = login, .Password = "clave",
            .Email = "ana@example.com", .UseMail = True, .MemberOf = New List(Of CLS_RelGroupUserInfo) From {New CLS_RelGroupUserInfo With {.GroupId = 1, .CreateDate = Now, .CreateUser = 1}}})

        Assert.True(id > 0)
        Assert.Equal(id, users.GetEntityObject(login).Id)
        ' Id 0 matches no user, and the lookup returns Nothing rather than throwing.
        Assert.Null(users.GetEntityObject(0))
        Dim found As CLS_UserInfo = users.GetEntityObject(id)
        Assert.Equal("Ana Pérez", found.Name)
        Assert.True(found.UseMail)
        ' Group 1 is reported with the key ADMIN.
        Assert.Equal("ADMIN", users.GetGroupsForUser(id).Single().ClaveGroup)

        found.Name = "Ana P."
        ' Saving a user that already has an Id updates it and returns the same Id.
        Assert.Equal(id, users.Save(found))
        ' GetUser looks the user up by initials.
        Assert.Equal("Ana P.", users.GetUser(found.Initials).Name)
    End Sub

    <Fact>
    Public Sub EmptyInitialsOrLoginAreRefused()
        Dim users As New CLS_User
        ' Initials are checked before the login: a user with a login but no initials gets the
        ' initials message, and one with initials but no login gets the login message.
        Assert.Equal("El campo de iniciales no puede quedar vacio.", Assert.Throws(Of Exception)(Function() users.Save(New CLS_UserInfo With {.Login = "x"})).Message)
        Assert.Equal("El nombre de usuario no puede estar vacio.", Assert.Throws(Of Exception)(Function() users.Save(New CLS_UserInfo With {.Initials = "X"})).Message)
    End Sub

    <Fact>
    Public Sub CreateAdminUserCreatesOnceThenChangesThePassword()
        Dim users As New CLS_User
        Dim initials As String = Guid.NewGuid().ToString("N").Substring(0, 10)
        ' The login is "admin" followed by the initials, so it is unique to this run.
        Dim id As Integer = users.CreateAdminUser("Administrador", initials, "admin@example.com", "admin" & initials, "uno")

        Dim admin As CLS_UserInfo = users.GetEntityObject(id)
        ' A created administrator gets Days "1111111" and exactly one group, group 1.
        Assert.Equal("1111111", admin.Days)
        Assert.Equal(1, users.GetGroupsForUser(id).Single().GroupId)
        ' A second call with the same initials returns the existing Id and replaces the password
        ' instead of creating another user.
        Assert.Equal(id, users.CreateAdminUser("Administrador", initials, "admin@example.com", "admin" & initials, "dos"))
        Assert.Equal("dos", users.GetEntityObject(id).Password)
    End Sub

    <Fact>
    Public Sub CreateSuperUserStoresItInTheAdminGroup()
        Dim superUsers As New CLS_SuperUser
        Dim initials As String = Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim id As Integer = superUsers.CreateSuperUser("Super", initials, "su@example.com", "555 0100", "su" & initials, "clave", "LICENCIA-1")
        ' Repeating the call with a new password returns the same Id, and the FindBy below shows
        ' the password was updated.
        Assert.Equal(id, superUsers.CreateSuperUser("Super", initials, "su@example.com", "555 0100", "su" & initials, "nueva", "LICENCIA-1"))

        Dim found As CLS_SuperUserInfo = superUsers.FindBy(New CLS_SuperUserInfo With {.Login = "su" & initials}).Single()
        Assert.Equal(id, found.Id)
        Assert.Equal("nueva", found.Password)
        Assert.Equal("555 0100", superUsers.GetUser(initials).Telefono)
        ' The super user's link to the ADMIN group is the REL_GRUPO_USUARIO row with a non-null
        ' LICENSE, and it holds the given license.
        Dim link As DataRow = New CLS_BaseDataObject().ExecuteDatatable("SELECT R.Id, R.LICENSE, G.Clave FROM REL_GRUPO_USUARIO R INNER JOIN GRUPOS G ON G.Id = R.Group_Id WHERE R.User_Id = @Id AND R.LICENSE IS NOT NULL", {"@Id"}, {id}).Rows.Cast(Of DataRow).Single()
        Assert.Equal("ADMIN", link("Clave"))
        Assert.Equal("LICENCIA-1", link("LICENSE"))
        ' A user whose Id is the super user's does not take the super user's link as its group.
        Assert.DoesNotContain(New CLS_User().GetGroupsForUser(id), Function(Group) Group.Id = CLng(link("Id")))
    End Sub

    <Fact>
    Public Sub EnvironmentVariablesGiveTheSessionUserAndItsSubordinates()
        Dim users As New CLS_User
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        ' This builds a chain: the clerk reports to the chief, and the third user reports to the
        ' clerk.
        Dim chief As Integer = users.Save(New CLS_UserInfo With {.Initials = "J" & tag, .Login = "jefe" & tag, .Name = "Jefa"})
        Dim clerk As Integer = users.Save(New CLS_UserInfo With {.Initials = "A" & tag, .Login = "aux" & tag, .ChiefId = chief})
        users.Save(New CLS_UserInfo With {.Initials = "B" & tag, .Login = "bec" & tag, .ChiefId = clerk})
        ' Environment variables are read from this global session user, so it must be set before
        ' the asserts.
        LORVAVEX.EVRERA.GLOBAL.gUsuario = New LORVAVEX.EVRERA.Classes.CLS_ELEMENTO With {.Id = chief, .Login = "jefe" & tag, .Nombre = "Jefa", .Iniciales = "J" & tag}

        Assert.Equal("jefe" & tag, GetEnvironmentVariableValue(eVariable.Usuario))
        Assert.Equal("Jefa", GetEnvironmentVariableValue(eVariable.NombreDelUsuario))
        ' The initials of the session user and all subordinates, two levels deep here, are joined
        ' by commas. For tag ab12cd34 this gives Jab12cd34,Aab12cd34,Bab12cd34.
        Assert.Equal(String.Format("J{0},A{0},B{0}", tag), GetEnvironmentVariableValue(eVariable.InicialesYSusSubordinados))
        ' MesProcesoSinf has no value in this setup and yields Nothing.
        Assert.Null(GetEnvironmentVariableValue(eVariable.MesProcesoSinf))
    End Sub

End Class
