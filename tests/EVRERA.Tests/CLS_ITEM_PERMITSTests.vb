Imports LORVAVEX.EVRERA.Classes

' E5: item permissions saved for a group and read back, through the SQL Server stand-in.
Public Class CLS_ITEM_PERMITSTests

    <Fact>
    Public Sub AGroupGetsBackOnlyTheItemsThatWereGranted()
        LORVAVEX.EVRERA.GLOBAL.CONFIG = SqlHelperTests.ShippedConfig()
        Dim group As String = "G" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "M", .Code = "VENTAS", .Permit = True},
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "M", .Code = "NOMINA", .Permit = False}}}
        Assert.Equal(1, permits.SavePermissions(group))

        Dim read As New CLS_ITEM_PERMITS With {.Items = CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions(group)}
        Assert.True(read.HasPermission("m", "Ventas"))
        Assert.False(read.HasPermission("M", "NOMINA"))
    End Sub

End Class
