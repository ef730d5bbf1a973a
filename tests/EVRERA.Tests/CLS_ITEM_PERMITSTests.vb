Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.Classes

' Item permissions saved for a group and read back, and a user's permissions for an option,
' through the SQL Server stand-in.
Public Class CLS_ITEM_PERMITSTests

    <Fact>
    Public Sub AGroupGetsBackOnlyTheItemsThatWereGranted()
        ' The global CONFIG must hold the shipped configuration before any permissions call; the
        ' inserts in the next test also open their connection with its PassConnectionString.
        LORVAVEX.EVRERA.GLOBAL.CONFIG = SqlHelperTests.ShippedConfig()
        Dim group As String = "G" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "M", .Code = "VENTAS", .Permit = True},
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "M", .Code = "NOMINA", .Permit = False}}}
        ' Of the two items given only VENTAS is granted, and SavePermissions is expected to return
        ' 1.
        Assert.Equal(1, permits.SavePermissions(group))

        Dim read As New CLS_ITEM_PERMITS With {.Items = CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions(group)}
        ' The lookup ignores case: "m" and "Ventas" find the item saved as M and VENTAS.
        Assert.True(read.HasPermission("m", "Ventas"))
        Assert.False(read.HasPermission("M", "NOMINA"))
    End Sub

    <Fact>
    Public Sub AUserGetsItsGroupsItemsOnlyForAnOptionOfTheType()
        LORVAVEX.EVRERA.GLOBAL.CONFIG = SqlHelperTests.ShippedConfig()
        Dim id As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        ' One random suffix ties the user, group, application and key rows below to each other and
        ' to nothing else.
        Dim user As String = "U" & id, group As String = "G" & id, app As String = "A" & id, key As String = "K" & id
        Using conn As New SqlConnection(LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString)
            conn.Open()
            ' Runs one statement on the open connection, binding values(0) to @p0, values(1) to
            ' @p1 and so on.
            Dim insert = Sub(sql As String, values As String())
                             Using cmd As New SqlCommand(sql, conn)
                                 For v As Integer = 0 To values.Length - 1 : cmd.Parameters.AddWithValue("@p" & v, values(v)) : Next
                                 cmd.ExecuteNonQuery()
                             End Using
                         End Sub
            ' The rows link the user to the group, the group to the application, and the
            ' application to an M item named by the key and an O item Z1, both listed as menu
            ' options.
            insert("INSERT INTO Grupos_Usuario (Usuario, Grupo) VALUES (@p0, @p1)", {user, group})
            insert("INSERT INTO ITEMS_GRUPOS (Grupo) VALUES (@p0)", {group})
            insert("INSERT INTO PERMISOS_APLICACIONES_ITEMS_GRUPO (Grupo, Aplicacion, Permiso) VALUES (@p0, @p1, 1)", {group, app})
            insert("INSERT INTO PERMISOS_APLICACIONES_ITEMS (Aplicacion, Tipo, Item) VALUES (@p0, 'M', @p1), (@p0, 'O', 'Z1')", {app, key})
            insert("INSERT INTO ITEMS_MENUSOPCION (Menu_Opcion) VALUES (@p0), ('Z1')", {key})
        End Using
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "M", .Code = "VENTAS", .Permit = True},
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "M", .Code = "NOMINA", .Permit = False}}}
        permits.SavePermissions(group)

        Dim byKey As CLS_ITEM_PERMITS = CLS_ITEM_PERMITS.GetMenuOptionPermissions(user, "M", key)
        Assert.True(byKey.HasPermission("M", "VENTAS"))
        Assert.False(byKey.HasPermission("M", "NOMINA"))
        ' An option the application does not list gives no items at all.
        Assert.Empty(CLS_ITEM_PERMITS.GetMenuOptionPermissions(user, "M", "OTRA").Items)
        ' The key "*" stands for any option of the type, so the M item of the key still grants
        ' VENTAS.
        Assert.True(CLS_ITEM_PERMITS.GetMenuOptionPermissions(user, "M", "*").HasPermission("M", "VENTAS"))
        ' With no R item in the application, "*" for type R gives nothing.
        Assert.Empty(CLS_ITEM_PERMITS.GetMenuOptionPermissions(user, "R", "*").Items)
        ' An item of type 'O' counts for the type that its code names.
        Assert.True(CLS_ITEM_PERMITS.GetMenuOptionPermissions(user, "Z1", "*").HasPermission("M", "VENTAS"))
    End Sub

End Class
