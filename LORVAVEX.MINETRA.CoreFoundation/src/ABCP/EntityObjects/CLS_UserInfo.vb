Namespace ABCP.EntityObjects
    ''' <summary> Represents a system user </summary>
    Public Class CLS_UserInfo
        ''' <summary> User's ID </summary>
        Public Property Id As Int32
        ''' <summary> User's initials </summary>
        Public Property Initials As String = String.Empty
        ''' <summary> User's name </summary>
        Public Property Name As String = String.Empty
        ''' <summary> User's login </summary>
        Public Property Login As String = String.Empty
        ''' <summary> User's password </summary>
        Public Property Password As String = String.Empty

        ''' <summary> User's position </summary>
        Public Property PositionId As Int32

        ''' <summary> User's hiearchy level </summary>
        Public Property Level As Int32

        ''' <summary> User's initial day </summary>
        Public Property InitialDay As Int16 = 1

        ''' <summary> User's final day </summary>
        Public Property FinalDay As Int16 = 31

        ''' <summary> User's initial hour </summary>
        Public Property InitialHour As DateTime = New DateTime(2010, 1, 1, 0, 0, 0)

        ''' <summary> User's final hour </summary>
        Public Property FinalHour As DateTime = New DateTime(2010, 1, 1, 23, 59, 59)

        ''' <summary> user's work days </summary>
        Public Property Days As String = String.Empty

        ''' <summary> User's email </summary>
        Public Property Email As String = String.Empty

        ''' <summary> User's code </summary>
        Public Property Code As String = String.Empty

        ''' <summary> User's chief </summary>
        Public Property ChiefId As Int32

        ''' <summary> Indicates if the user is notified by email </summary>
        Public Property UseMail As Boolean

        ''' <summary> Groups to which the user belongs </summary>
        Public Property MemberOf As List(Of CLS_RelGroupUserInfo)

        ''' <summary> field names </summary>
        Public Class FieldName
            ''' <summary> id </summary>
            Public Const Id As String = "Id"
            ''' <summary> initials </summary>
            Public Const Initials As String = "INICPW"
            ''' <summary> name </summary>
            Public Const Name As String = "NOMBREPW"
            ''' <summary> login </summary>
            Public Const Login As String = "LOGIN"
            ''' <summary> password </summary>
            Public Const Password As String = "PASET"
            ''' <summary> position </summary>
            Public Const PositionId As String = "PUESTO"
            ''' <summary> level </summary>
            Public Const Level As String = "NIVEL"
            ''' <summary> initial day </summary>
            Public Const InitialDay As String = "DIAINI"
            ''' <summary> final day </summary>
            Public Const FinalDay As String = "DIAFIN"
            ''' <summary> initial hour </summary>
            Public Const InitialHour As String = "HORAINI"
            ''' <summary> final hour </summary>
            Public Const FinalHour As String = "HORAFIN"
            ''' <summary> days </summary>
            Public Const Days As String = "DIAS"
            ''' <summary> email </summary>
            Public Const Email As String = "EMAIL"
            ''' <summary> code </summary>
            Public Const Code As String = "CODIGO"
            ''' <summary> chief's id </summary>
            Public Const ChiefId As String = "IDJEFE"
            ''' <summary> flag to use emails </summary>
            Public Const UseEmail As String = "USAR_EMAIL"
        End Class
    End Class
End Namespace
