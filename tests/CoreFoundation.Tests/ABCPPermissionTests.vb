Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

' Systems, their permissions, project permissions and login retries, through the
' ABCP business classes and the SQL Server stand-in.
Public Class ABCPPermissionTests

    Public Sub New()
        ' Each test first loads the shipped configuration so the business classes connect to the
        ' test database.
        CLS_BaseDataObjectTests.UseShippedConfig()
    End Sub

    <Fact>
    Public Sub SavesSystemsAndTheirPermissionsAndCreatesASystemPermissionOnce()
        Dim systems As New CLS_System()
        ' The test does not delete its rows, so a random suffix keeps the system code unique from
        ' run to run.
        Dim code As String = "SY" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim systemId As Integer = systems.Save(New CLS_SystemInfo With {.Code = code, .Description = "Nómina", .WorkingPath = "C:\Nomina"})
        Dim system As CLS_SystemInfo = systems.GetEntityObject(code)
        Assert.Equal(systemId, system.Id)
        Assert.Equal("Nómina", system.Description)
        system.WorkingPath = "D:\Nomina"
        ' Saving a system that already has an Id updates it and returns 1, not the Id.
        Assert.Equal(1, systems.Save(system))
        Assert.Equal("D:\Nomina", systems.GetEntityObject(systemId).WorkingPath)

        Dim permissions As New CLS_Permission()
        Dim id As Integer = permissions.Save(New CLS_PermissionInfo With {.SystemId = systemId, .Index = 3, .Description = "Altas"})
        Dim permission As CLS_PermissionInfo = permissions.GetEntityObject(id)
        Assert.Equal(3, permission.Index)
        permission.Description = "Bajas"
        Assert.Equal(1, permissions.Save(permission))
        ' A lookup by system and Index finds the same permission. An Index with no row, 4 here,
        ' returns Nothing.
        Assert.Equal(id, permissions.GetEntityObject(systemId, 3).Id)
        Assert.Equal("Bajas", permissions.GetEntityObject(systemId, 3).Description)
        Assert.Null(permissions.GetEntityObject(systemId, 4))

        ' For an Index the system already has, CreateSystemPermission returns the existing Id
        ' instead of adding a row.
        Assert.Equal(id, permissions.CreateSystemPermission(systemId, 3, "Otra", True))
        Dim created As Integer = permissions.CreateSystemPermission(systemId, 4, "Cambios", True)
        Assert.NotEqual(id, created)
        ' A second call for Index 4 returns the Id created just before, even with the last
        ' argument False.
        Assert.Equal(created, permissions.CreateSystemPermission(systemId, 4, "Cambios", False))
        Assert.Equal("Cambios", permissions.GetEntityObject(created).Description)
    End Sub

    <Fact>
    Public Sub UserMayOpenPermittedProjectsOnlyOnceTheMapHoldsAny()
        Dim projectPermit As New CLS_ProjectPermit()
        Dim iniciales As String = "US" & Guid.NewGuid().ToString("N").Substring(0, 10)
        ' A user with no saved project permissions is allowed every project.
        Assert.True(projectPermit.UserHasPermitionToProject(iniciales, 7))

        Assert.True(projectPermit.SaveProjectPermitions(iniciales, New Hashtable From {{7, True}, {8, False}}))
        Assert.True(projectPermit.UserHasPermitionToProject(iniciales, 7))
        ' Once the map holds entries, only projects mapped to True are allowed: 8 (False) and 9
        ' (absent) are refused.
        Assert.False(projectPermit.UserHasPermitionToProject(iniciales, 8))
        Assert.False(projectPermit.UserHasPermitionToProject(iniciales, 9))

        projectPermit.SaveProjectPermitions(iniciales, New Hashtable From {{9, True}})
        ' Saving a new map replaces the whole previous one, so project 7 loses its permission.
        Assert.False(projectPermit.UserHasPermitionToProject(iniciales, 7))
        Assert.True(projectPermit.UserHasPermitionToProject(iniciales, 9))
        ' Each stored entry is read back as a tuple; for project 9 this is ("9", True, 9).
        Assert.Equal(("9", True, 9), projectPermit.GetProjectPermitionsDbMinetra(iniciales).Single())
    End Sub

    <Fact>
    Public Sub ReadsGroupProjectPermissionsByGroupAndByProject()
        Dim group As String = "GR" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim data As New CLS_BaseDataObject()
        ' The third row belongs to another group. GetProjectPermissions(group) therefore sees two
        ' rows, while GetPermissionsByProject("P1") sees both groups.
        For Each row In {("P1", group, True), ("P2", group, False), ("P1", group & "B", False)}
            data.ExecuteNonQuery("INSERT INTO PERMISOS_PROYECTO_GRUPO (PROJECT_CODE, GROUP_CODE, PERMIT) VALUES (@Project, @Group, @Permit)", {"@Project", "@Group", "@Permit"}, {row.Item1, row.Item2, row.Item3})
        Next

        Dim groupPermit As New CLS_ProjectPermitGroup()
        Dim byGroup As Hashtable = groupPermit.GetProjectPermissions(group)
        Assert.Equal(2, byGroup.Count)
        Assert.True(CBool(byGroup("P1")))
        Assert.False(CBool(byGroup("P2")))
        Dim byProject As Hashtable = groupPermit.GetPermissionsByProject("P1")
        Assert.True(CBool(byProject(group)))
        Assert.False(CBool(byProject(group & "B")))
    End Sub

    <Fact>
    Public Sub CountsAndResetsLoginRetriesPerMacAddress()
        ' Random 12-character keys keep these counts apart from rows left by earlier runs.
        Dim mac1 As String = Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim mac2 As String = Guid.NewGuid().ToString("N").Substring(0, 12)
        Assert.True(CLS_LockTable.ExitsTable())
        Assert.Equal(0, CLS_LockTable.GetLoginRetries(mac1))

        Assert.True(CLS_LockTable.IncreaseLoginRetries(mac1, "Equipo 1"))
        Assert.True(CLS_LockTable.IncreaseLoginRetries(mac1, "Equipo 1"))
        Assert.True(CLS_LockTable.IncreaseLoginRetries(mac2, "Equipo 2"))
        ' Each IncreaseLoginRetries adds one for its MAC: two calls give 2 for mac1, one call
        ' gives 1 for mac2.
        Assert.Equal(2, CLS_LockTable.GetLoginRetries(mac1))
        Assert.Equal(1, CLS_LockTable.GetLoginRetries(mac2))

        Assert.True(CLS_LockTable.ResetLoginRetries(mac1, "Equipo 1"))
        Assert.Equal(0, CLS_LockTable.GetLoginRetries(mac1))
        ' A reset clears only the given MAC; mac2 keeps its count of 1.
        Assert.Equal(1, CLS_LockTable.GetLoginRetries(mac2))
    End Sub

End Class
