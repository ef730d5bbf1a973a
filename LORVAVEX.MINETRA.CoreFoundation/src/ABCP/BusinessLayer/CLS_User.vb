Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.DataLayer
Imports System.Data

Namespace ABCP.BusinessLayer
''' <summary>
''' Business wrapper over DataLayer.CLS_User with the same save and validation shape as
''' CLS_SuperUser, but without a license string. It also reads users by name or by id, gives a help
''' table and lists a user's active groups. The message class calls GetEntityObject(Integer) after
''' copying its own connection string here.
''' </summary>
Public Class CLS_User
    Private DbUser As DataLayer.CLS_User

    Public Sub New()
        DbUser = New DataLayer.CLS_User
    End Sub

    ''' <summary>
    ''' Passes the connection string to the data-layer object; the parameterless constructor needs
    ''' ConnectionString set before use.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String)
        DbUser = New DataLayer.CLS_User(ConnectionString)
    End Sub

    Public Property ConnectionString() As String
        Get
            Return DbUser.ConnectionString
        End Get
        Set(ByVal value As String)
            DbUser.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Two overloads: this one looks a user up by name, the next by numeric id. Both return what
    ''' the data layer gives.
    ''' </summary>
    Public Function GetEntityObject(ByVal UserName As String) As CLS_UserInfo
        Return DbUser.GetEntityObject(UserName)
    End Function

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_UserInfo

        Return DbUser.GetEntityObject(Id)

    End Function

    ''' <summary>
    ''' An Id of 0 inserts and returns the new id; any other Id updates and returns that Id.
    ''' Validation throws instead of returning False, so the function always leaves through one of
    ''' those two Returns or through an exception.
    ''' </summary>
    Public Function Save(ByVal UserInfo As CLS_UserInfo) As Integer

        If ConfigurationIsValid(UserInfo) Then
            If UserInfo.Id = 0 Then
                Dim UserId As Integer = 0

                UserId = DbUser.Insert(UserInfo)

                ' Relations are inserted only after the user row exists, and each gets the new
                ' UserId written into the caller's MemberOf objects. They go through a relation
                ' writer on this instance's connection string.
                If UserInfo.MemberOf IsNot Nothing AndAlso UserInfo.MemberOf.Count > 0 Then
                    Dim DbRelUserGroup As New CLS_RelGroupUser(Me.ConnectionString)

                    For Each RelGroup As CLS_RelGroupUserInfo In UserInfo.MemberOf
                        RelGroup.UserId = UserId
                        DbRelUserGroup.Insert(RelGroup)
                    Next

                End If

                Return UserId
            Else
                DbUser.Update(UserInfo)
                Return UserInfo.Id
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns True or throws a plain Exception, checking in this order: null info, empty Initials,
    ''' empty Login.
    ''' </summary>
    Public Function ConfigurationIsValid(ByVal UserInfo As CLS_UserInfo) As Boolean

        If UserInfo Is Nothing Then
            Throw New Exception("La configuración del usuario no puede ser nula.")
        End If

        If String.IsNullOrEmpty(UserInfo.Initials) Then
            Throw New Exception("El campo de iniciales no puede quedar vacio.")
        End If

        If String.IsNullOrEmpty(UserInfo.Login) Then
            Throw New Exception("El nombre de usuario no puede estar vacio.")
        End If

        Return True

    End Function

    Public Function GetSimpleHelpTable() As Data.DataTable
        Return DbUser.GetSimpleHelpTable()
    End Function

    ''' <summary>
    ''' Asks for this user's relations with the probe's Status set to Active, using a relation
    ''' object built on this instance's connection string.
    ''' </summary>
    Public Function GetGroupsForUser(ByVal UserId As Integer) As List(Of CLS_RelGroupUserInfo)
        Dim Info As New CLS_RelGroupUserInfo With {.UserId = UserId, _
                                                   .Status = CLS_RelGroupUserInfo.eStatus.Active}
        Return New CLS_RelGroupUser(Me.ConnectionString).FindBy(Info)
    End Function

    Public Function FindBy(ByVal UserInfo As CLS_UserInfo) As List(Of CLS_UserInfo)
        Return DbUser.FindBy(UserInfo)
    End Function

    ''' <summary>
    ''' Finds the user by Initials. If it exists, only the password is replaced and the record is
    ''' updated. Otherwise a full default admin is built and inserted. Returns Save's id.
    ''' </summary>
    Public Function CreateAdminUser(ByVal Name As String, _
                               ByVal Initials As String, _
                               ByVal Email As String, _
                               ByVal UserName As String, _
                               ByVal Password As String) As Integer
        Dim Usuario As CLS_UserInfo = GetUser(Initials)

        If Usuario Is Nothing Then
            Usuario = New CLS_UserInfo
            Usuario.ChiefId = 1
            Usuario.Code = String.Empty
            Usuario.Days = "1111111"
            Usuario.Email = Email
            Usuario.FinalDay = 31
            ' The end hour here is 23:59:59 of today, one minute-second later than CLS_SuperUser's
            ' 23:59:00.
            Usuario.FinalHour = New Date(Now.Year, Now.Month, Now.Day, 23, 59, 59)
            Usuario.InitialDay = 1
            Usuario.InitialHour = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
            Usuario.Initials = Initials
            Usuario.Level = 1
            Usuario.Login = UserName
            Usuario.MemberOf = New List(Of CLS_RelGroupUserInfo)
            ' This admin relation points at group id 1, while the super-user version uses the key
            ' "ADMIN".
            Usuario.MemberOf.Add(New CLS_RelGroupUserInfo With {
                                 .CreateDate = Now(),
                                 .CreateUser = 1,
                                 .GroupId = 1,
                                 .Status = CLS_RelGroupUserInfo.eStatus.Active})
            Usuario.Name = Name
            Usuario.Password = Password
            Usuario.PositionId = 1
            Usuario.UseMail = True
        Else
            Usuario.Password = Password
        End If

        Return Save(Usuario)
    End Function

    ''' <summary>
    ''' Returns the first user whose Initials match, or Nothing when the search gives Nothing or no
    ''' rows.
    ''' </summary>
    Public Function GetUser(ByVal Initials As String) As CLS_UserInfo
        Dim Usuarios As List(Of CLS_UserInfo) = FindBy(New CLS_UserInfo With {.Initials = Initials})
        Dim Usuario As CLS_UserInfo = Nothing

        If Usuarios IsNot Nothing AndAlso Usuarios.Count > 0 Then
            Usuario = Usuarios(0)
        End If

        Return Usuario
    End Function


End Class
End Namespace
