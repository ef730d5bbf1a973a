' Describes one super user account: identity, login data, position and level, contact details, a
' window of allowed days and hours, and the groups the user belongs to. Most strings start empty
' and the window defaults to its widest range, so a fresh instance has no blanks in those fields.
' FieldName supplies a string key for each scalar property; MemberOf has none.
Option Strict On
Option Explicit On

Namespace ABCP.EntityObjects
    Public Class CLS_SuperUserInfo
        Public Property Id As Integer
        Public Property Initials As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property Login As String = String.Empty
        Public Property Password As String = String.Empty
        Public Property PositionId As Integer
        Public Property Level As Integer
        ''' <summary>
        ''' Days 1 through 31 by default, covering any day of a month.
        ''' </summary>
        Public Property InitialDay As Short = 1
        Public Property FinalDay As Short = 31
        ''' <summary>
        ''' Both hours default to the same fixed calendar day, so only their time of day differs:
        ''' 00:00:00 to 23:59:59.
        ''' </summary>
        Public Property InitialHour As DateTime = New DateTime(2010, 1, 1, 0, 0, 0)
        Public Property FinalHour As DateTime = New DateTime(2010, 1, 1, 23, 59, 59)
        Public Property Days As String = String.Empty
        Public Property Email As String = String.Empty
        Public Property Code As String = String.Empty
        Public Property ChiefId As Integer
        Public Property UseMail As Boolean
        ''' <summary>
        ''' No initializer, so this list is Nothing until a caller assigns one.
        ''' </summary>
        Public Property MemberOf As List(Of CLS_RelGroupUserInfo)
        ''' <summary>
        ''' Unlike the other strings, starts as Nothing.
        ''' </summary>
        Public Property Telefono As String

        Public Class FieldName
            Public Const Id As String = "CVE_ENC"
            Public Const Initials As String = "INICPW"
            Public Const Name As String = "NOMBREPW"
            Public Const Login As String = "LOGIN"
            Public Const Password As String = "PASET"
            Public Const PositionId As String = "PUESTO"
            Public Const Level As String = "NIVEL"
            Public Const InitialDay As String = "DIAINI"
            Public Const FinalDay As String = "DIAFIN"
            Public Const InitialHour As String = "HORAINI"
            Public Const FinalHour As String = "HORAFIN"
            Public Const Days As String = "DIAS"
            Public Const Email As String = "EMAIL"
            Public Const Code As String = "CODIGO"
            Public Const ChiefId As String = "IDJEFE"
            ''' <summary>
            ''' Key for the UseMail property, named differently.
            ''' </summary>
            Public Const UseEmail As String = "USAR_EMAIL"
            Public Const Telefono As String = "TELEFONO"
        End Class
    End Class
End Namespace
