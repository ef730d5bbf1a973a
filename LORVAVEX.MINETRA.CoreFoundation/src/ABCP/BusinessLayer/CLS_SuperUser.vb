Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.DataLayer

Namespace ABCP.BusinessLayer
''' <summary>
''' Business wrapper over DataLayer.CLS_SuperUser. It validates a super user, then inserts or
''' updates it, and on insert it adds the user's group relations using the same license string.
''' Every call goes through the one data-layer object created in the constructor, so
''' ConnectionString reads and writes act on that object directly.
''' </summary>
Public Class CLS_SuperUser
    Private DbSuperUser As DataLayer.CLS_SuperUser

    Public Sub New()
        DbSuperUser = New DataLayer.CLS_SuperUser
    End Sub

    ''' <summary>
    ''' Hands the connection string to the data-layer constructor. With the parameterless
    ''' constructor, it must be set later through ConnectionString before any query.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String)
        DbSuperUser = New DataLayer.CLS_SuperUser(ConnectionString)
    End Sub

    Public Property ConnectionString() As String
        Get
            Return DbSuperUser.ConnectionString
        End Get
        Set(ByVal value As String)
            DbSuperUser.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' An Id of 0 inserts and returns the id from Insert; any other Id updates and returns that Id.
    ''' ConfigurationIsValid returns True or throws, so bad input ends in an exception rather than
    ''' the implicit 0 at the end.
    ''' </summary>
    Public Function Save(ByVal UserInfo As CLS_SuperUserInfo, ByVal License As String) As Integer
        If ConfigurationIsValid(UserInfo) Then
            If UserInfo.Id = 0 Then
                Dim UserId As Integer = 0

                ' The user row goes first because each relation needs the new user's id.
                UserId = DbSuperUser.Insert(UserInfo, License)

                If UserInfo.MemberOf IsNot Nothing AndAlso UserInfo.MemberOf.Count > 0 Then
                    Dim DbRelUserGroup As New CLS_RelGroupUser(Me.ConnectionString)

                    ' Each relation in MemberOf gets UserId written into it, which changes the
                    ' caller's objects. The relations are written through a second data object on
                    ' Me.ConnectionString, so they target the same database.
                    For Each RelGroup As CLS_RelGroupUserInfo In UserInfo.MemberOf
                        RelGroup.UserId = UserId
                        DbRelUserGroup.Insert(RelGroup, License)
                    Next

                End If

                Return UserId
            Else
                DbSuperUser.Update(UserInfo)
                Return UserInfo.Id
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks, in this order, for null info, empty Initials and empty Login, and throws a plain
    ''' Exception for the first one found. It never returns False.
    ''' </summary>
    Public Function ConfigurationIsValid(ByVal UserInfo As CLS_SuperUserInfo) As Boolean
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

    ''' <summary>
    ''' Looks the user up by Initials first. An existing super user only gets the new password and
    ''' goes through Save as an update, keeping every other field. A missing one is built with the
    ''' defaults below and inserted into the group keyed "ADMIN". Returns the id that Save returns.
    ''' </summary>
    Public Function CreateSuperUser(ByVal Name As String,
                               ByVal Initials As String,
                               ByVal Email As String,
                               ByVal Telefono As String,
                               ByVal UserName As String,
                               ByVal Password As String,
                               ByVal License As String) As Integer
        Dim Usuario As CLS_SuperUserInfo = GetUser(Initials)

        If Usuario Is Nothing Then
            Usuario = New CLS_SuperUserInfo
            Usuario.ChiefId = 1
            Usuario.Code = String.Empty
            ' Default access window: Days holds seven "1" characters, days run 1 to 31, and hours
            ' run from 00:00 to 23:59:00 on today's date.
            Usuario.Days = "1111111"
            Usuario.Email = Email
            Usuario.FinalDay = 31
            Usuario.FinalHour = New Date(Now.Year, Now.Month, Now.Day, 23, 59, 0)
            Usuario.InitialDay = 1
            Usuario.InitialHour = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
            Usuario.Initials = Initials
            Usuario.Level = 1
            Usuario.Login = UserName
            Usuario.MemberOf = New List(Of CLS_RelGroupUserInfo)
            ' The relation names its group by the key "ADMIN" and leaves UserId unset; Save fills
            ' UserId in after the user insert.
            Usuario.MemberOf.Add(New CLS_RelGroupUserInfo With {
                                 .CreateDate = Now(),
                                 .CreateUser = 1,
                                 .ClaveGroup = "ADMIN",
                                 .Status = CLS_RelGroupUserInfo.eStatus.Active})
            Usuario.Name = Name
            Usuario.Password = Password
            Usuario.PositionId = 1
            Usuario.Telefono = Telefono
            Usuario.UseMail = True
        Else
            Usuario.Password = Password
        End If

        Return Save(Usuario, License)
    End Function

    ''' <summary>
    ''' Searches with a probe that sets only Initials, and returns the first match or Nothing when
    ''' the list is empty or Nothing.
    ''' </summary>
    Public Function GetUser(ByVal Initials As String) As CLS_SuperUserInfo
        Dim Usuarios As List(Of CLS_SuperUserInfo) = FindBy(New CLS_SuperUserInfo With {.Initials = Initials})
        Dim Usuario As CLS_SuperUserInfo = Nothing

        If Usuarios IsNot Nothing AndAlso Usuarios.Count > 0 Then
            Usuario = Usuarios(0)
        End If

        Return Usuario
    End Function

    Public Function FindBy(ByVal UserInfo As CLS_SuperUserInfo) As List(Of CLS_SuperUserInfo)
        Return DbSuperUser.FindBy(UserInfo)
    End Function

End Class
End Namespace
