' Describes one permission entry by Id, Index, Description and SystemId, with FieldName giving the
' string key for each.
Option Strict On
Option Explicit On

Namespace ABCP.EntityObjects
    Public Class CLS_PermissionInfo
        Public Property Id As Integer
        Public Property Index As Integer
        ''' <summary>
        ''' Starts empty rather than Nothing.
        ''' </summary>
        Public Property Description As String = String.Empty
        Public Property SystemId As Integer

        Public Class FieldName
            Public Const Id As String = "ID"
            Public Const Index As String = "PERMISO"
            Public Const Description As String = "DESPERMIT"
            Public Const SystemId As String = "CVESIST"
        End Class
    End Class
End Namespace
