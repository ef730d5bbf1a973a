Imports LORVAVEX.MINETRA.CoreFoundation.CORP.EntityObjects

Namespace ABCP.DataLayer
''' <summary>
''' The projects each user group may or may not open, in PERMISOS_PROYECTO_GRUPO.
''' </summary>
Public Class CLS_ProjectPermitGroup
    Inherits CLS_BaseDataObject

#Region "Methods"

    ''' <summary>
    ''' Project code -> permit (Boolean) of one group.
    ''' </summary>
    Public Function GetProjectPermissions(ByVal GroupCode As String) As Hashtable
        Return GetPermissions("SELECT PROJECT_CODE, PERMIT FROM PERMISOS_PROYECTO_GRUPO WHERE GROUP_CODE = @Code", GroupCode, CLS_ProjectGroupPermission_Info.FieldName.ProjectCode)
    End Function

    ''' <summary>
    ''' Group code -> permit (Boolean) of one project.
    ''' </summary>
    Public Function GetPermissionsByProject(ByVal ProjectKey As String) As Hashtable
        Return GetPermissions("SELECT GROUP_CODE, PERMIT FROM PERMISOS_PROYECTO_GRUPO WHERE PROJECT_CODE = @Code", ProjectKey, CLS_ProjectGroupPermission_Info.FieldName.GroupCode)
    End Function

#End Region

#Region "Private Methods"

    Private Function GetPermissions(ByVal Query As String, ByVal Code As String, ByVal KeyColumn As String) As Hashtable
        Dim Permissions As New Hashtable
        For Each Row As DataRow In ExecuteDatatable(Query, {"@Code"}, {If(Code, String.Empty)}).Rows
            Permissions(Row(KeyColumn).ToString) = CBool(Row(CLS_ProjectGroupPermission_Info.FieldName.Permit))
        Next
        Return Permissions
    End Function

#End Region

End Class
End Namespace
