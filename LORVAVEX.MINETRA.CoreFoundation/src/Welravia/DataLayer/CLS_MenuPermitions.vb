Namespace Welravia.DataLayer
''' <summary>
''' Menu item rights, one Welravia_MenuPermitions row per holder and item. The holder is a user
''' (Tipo U, Clave = initials), a position (P, its code) or a group (G, its code).
''' </summary>
Public Class CLS_MenuPermitions
    Inherits CLS_BaseDataObject

    Private Const Usuario As String = "U", Puesto As String = "P", Grupo As String = "G"

#Region "Methods"

    Public Function SaveMenuPermition(ByVal Initials As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return Save(Usuario, Initials, ItemId, Permition)
    End Function

    Public Function SavePositionMenuPermition(ByVal PositionCode As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return Save(Puesto, PositionCode, ItemId, Permition)
    End Function

    Public Function SaveGroupMenuPermition(ByVal GroupCode As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return Save(Grupo, GroupCode, ItemId, Permition)
    End Function

    Public Function GetMenuPermitionsByUser(ByVal Initials As String) As DataTable
        Return GetPermitions(Usuario, Initials)
    End Function

    Public Function GetMenuPermitionByPositionCode(ByVal PositionCode As String) As DataTable
        Return GetPermitions(Puesto, PositionCode)
    End Function

    Public Function GetMenuPermitionByGroupCode(ByVal GroupCode As String) As DataTable
        Return GetPermitions(Grupo, GroupCode)
    End Function

    ''' <summary>
    ''' The rows of the user, of its position and of its group together.
    ''' </summary>
    Public Function GetAllUserPermitions(ByVal Initials As String, ByVal PositionCode As String, ByVal GroupCode As String) As DataTable
        Return ExecuteDatatable("SELECT Tipo, Clave, ItemId, Permiso FROM Welravia_MenuPermitions WHERE (Tipo = 'U' AND Clave = @Usuario) OR (Tipo = 'P' AND Clave = @Puesto) OR (Tipo = 'G' AND Clave = @Grupo) ORDER BY ItemId, Tipo",
                                {"@Usuario", "@Puesto", "@Grupo"}, {If(Initials, String.Empty), If(PositionCode, String.Empty), If(GroupCode, String.Empty)})
    End Function

    ''' <summary>
    ''' Grants the user every menu item it has a row for.
    ''' </summary>
    Public Function ActivateMenuForUser(ByVal Initials As String) As Boolean
        ExecuteNonQuery("UPDATE Welravia_MenuPermitions SET Permiso = 1 WHERE Tipo = 'U' AND Clave = @Clave", {"@Clave"}, {If(Initials, String.Empty)})
        Return True
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Updates the holder's row of the item, or adds it.
    ''' </summary>
    Private Function Save(ByVal Tipo As String, ByVal Clave As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Dim Values As Object() = {Tipo, If(Clave, String.Empty), ItemId, Permition}
        If ExecuteNonQuery("UPDATE Welravia_MenuPermitions SET Permiso = @Permiso WHERE Tipo = @Tipo AND Clave = @Clave AND ItemId = @ItemId",
                           {"@Tipo", "@Clave", "@ItemId", "@Permiso"}, Values) = 0 Then
            InsertRow("Welravia_MenuPermitions", {"Tipo", "Clave", "ItemId", "Permiso"}, Values)
        End If
        Return True
    End Function

    Private Function GetPermitions(ByVal Tipo As String, ByVal Clave As String) As DataTable
        Return ExecuteDatatable("SELECT ItemId, Permiso FROM Welravia_MenuPermitions WHERE Tipo = @Tipo AND Clave = @Clave ORDER BY ItemId", {"@Tipo", "@Clave"}, {Tipo, If(Clave, String.Empty)})
    End Function

#End Region

End Class
End Namespace
