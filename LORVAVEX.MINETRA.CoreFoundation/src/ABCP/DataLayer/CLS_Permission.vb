Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.DataLayer
''' <summary>
''' Reads and writes the PERMISOS rows, one permission per system (CVESIST) and index (PERMISO).
''' </summary>
Public Class CLS_Permission
    Inherits CLS_BaseDataObject

#Region "Methods"

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_PermissionInfo
        Return GetPermission(ExecuteDatatable("SELECT ID, PERMISO, DESPERMIT, CVESIST FROM PERMISOS WHERE ID = @Id", {"@Id"}, {Id}))
    End Function

    Public Function GetEntityObject(ByVal SystemId As Integer, ByVal Index As Integer) As CLS_PermissionInfo
        Return GetPermission(ExecuteDatatable("SELECT ID, PERMISO, DESPERMIT, CVESIST FROM PERMISOS WHERE CVESIST = @SystemId AND PERMISO = @Index", {"@SystemId", "@Index"}, {SystemId, Index}))
    End Function

    ''' <summary>
    ''' Returns the new permission's id.
    ''' </summary>
    Public Function Insert(ByVal PermissionInfo As CLS_PermissionInfo) As Integer
        With PermissionInfo
            Return CInt(ExecuteScalar("INSERT INTO PERMISOS (PERMISO, DESPERMIT, CVESIST) VALUES (@Index, @Description, @SystemId); SELECT SCOPE_IDENTITY()",
                                      {"@Index", "@Description", "@SystemId"}, {.Index, If(.Description, String.Empty), .SystemId}))
        End With
    End Function

    ''' <summary>
    ''' Returns the number of rows updated.
    ''' </summary>
    Public Function Update(ByVal PermissionInfo As CLS_PermissionInfo) As Integer
        With PermissionInfo
            Return ExecuteNonQuery("UPDATE PERMISOS SET PERMISO = @Index, DESPERMIT = @Description, CVESIST = @SystemId WHERE ID = @Id",
                                   {"@Index", "@Description", "@SystemId", "@Id"}, {.Index, If(.Description, String.Empty), .SystemId, .Id})
        End With
    End Function

    ''' <summary>
    ''' Returns the id of the permission with that system and index, inserting it first when there is
    ''' none. PERMISOS has no column for UserDefault, so it is not stored.
    ''' </summary>
    Public Function CreateSystemPermission(ByVal SystemId As Integer, ByVal Index As Integer, ByVal Description As String, ByVal UserDefault As Boolean) As Integer
        Dim Permission As CLS_PermissionInfo = GetEntityObject(SystemId, Index)
        If Permission IsNot Nothing Then Return Permission.Id
        Return Insert(New CLS_PermissionInfo With {.SystemId = SystemId, .Index = Index, .Description = Description})
    End Function

#End Region

#Region "Private Methods"

    Private Function GetPermission(ByVal Table As DataTable) As CLS_PermissionInfo
        If Table.Rows.Count = 0 Then Return Nothing
        Dim Row As DataRow = Table.Rows(0)
        Return New CLS_PermissionInfo With {
            .Id = CInt(Row(CLS_PermissionInfo.FieldName.Id)),
            .Index = CInt(Row(CLS_PermissionInfo.FieldName.Index)),
            .Description = Row(CLS_PermissionInfo.FieldName.Description).ToString,
            .SystemId = CInt(Row(CLS_PermissionInfo.FieldName.SystemId))}
    End Function

#End Region

End Class
End Namespace
