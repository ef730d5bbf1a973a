' Forwards menu-permission reads and writes for users, positions and groups to a single data-layer
' object, adding no logic of its own. The connection string is kept on that same object, so
' setting it here configures every later call made through this instance.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Namespace Welravia.BusinessLayer
Public Class CLS_MenuPermitions

    ''' <summary>
    ''' One data-layer instance is created per business object, and every member below shares it.
    ''' </summary>
    Dim Permitions As New DataLayer.CLS_MenuPermitions

    Public Property ConnectionString() As String
        Get
            Return Permitions.ConnectionString
        End Get
        Set(ByVal value As String)
            Permitions.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the data layer's Boolean unchanged. Permissions are keyed by user initials here, and
    ''' by position code or group code in the two methods that follow.
    ''' </summary>
    Public Function SaveMenuPermition(ByVal Initials As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return Permitions.SaveMenuPermition(Initials, ItemId, Permition)
    End Function


    Public Function SavePositionMenuPermition(ByVal PositionCode As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return Permitions.SavePositionMenuPermition(PositionCode, ItemId, Permition)
    End Function

    Public Function SaveGroupMenuPermition(ByVal GroupCode As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return Permitions.SaveGroupMenuPermition(GroupCode, ItemId, Permition)
    End Function

    ''' <summary>
    ''' Each getter hands back the data layer's DataTable as is, with no filtering or copying here.
    ''' </summary>
    Public Function GetMenuPermitionsByUser(ByVal Initials As String) As DataTable
        Return Permitions.GetMenuPermitionsByUser(Initials)
    End Function


    Public Function GetMenuPermitionByPositionCode(ByVal PositionCode As String) As DataTable
        Return Permitions.GetMenuPermitionByPositionCode(PositionCode)
    End Function

    Public Function GetMenuPermitionByGroupCode(ByVal GroupCode As String) As DataTable
        Return Permitions.GetMenuPermitionByGroupCode(GroupCode)
    End Function


    ''' <summary>
    ''' All three keys go to the data layer in a single call, and how they are merged is decided
    ''' there.
    ''' </summary>
    Public Function GetAllUserPermitions(ByVal Initials As String, ByVal PositionCode As String, ByVal GroupCode As String) As DataTable
        Return Permitions.GetAllUserPermitions(Initials, PositionCode, GroupCode)
    End Function


    Public Function ActivateMenuForUser(ByVal Initials As String) As Boolean
        Return Permitions.ActivateMenuForUser(Initials)
    End Function


End Class
End Namespace
