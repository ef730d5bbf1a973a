Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.DataLayer

Namespace ABCP.BusinessLayer
Public Class CLS_ProjectPermitGroup
    ''' <summary>
    ''' The group permission lookups go through this data-layer instance, and ConnectionString is
    ''' forwarded to it in the same way.
    ''' </summary>
    Private DbProjectPermit As DataLayer.CLS_ProjectPermitGroup = New DataLayer.CLS_ProjectPermitGroup()

    Public Property ConnectionString() As String
        Get
            Return DbProjectPermit.ConnectionString
        End Get
        Set(ByVal value As String)
            DbProjectPermit.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Permissions are looked up by group code here and by project key in the method below; both
    ''' return the data layer's Hashtable unchanged.
    ''' </summary>
    Public Function GetProjectPermissions(ByVal GroupCode As String) As Hashtable
        Return DbProjectPermit.GetProjectPermissions(GroupCode)
    End Function

    Public Function GetPermissionsByProject(ByVal ProjectKey As String) As Hashtable
        Return DbProjectPermit.GetPermissionsByProject(ProjectKey)
    End Function

End Class
End Namespace
