' Links a user to a group with a status and creation audit fields, and lists string keys for the
' stored properties in FieldName.
Option Strict On
Option Explicit On

Namespace ABCP.EntityObjects
    Public Class CLS_RelGroupUserInfo
        ''' <summary>
        ''' Id is Long, while the linked group and user ids are Integer.
        ''' </summary>
        Public Property Id As Long
        Public Property GroupId As Integer
        Public Property UserId As Integer
        ''' <summary>
        ''' Defaults to Active, the 0 member, until assigned.
        ''' </summary>
        Public Property Status As eStatus
        Public Property CreateDate As DateTime
        Public Property CreateUser As Integer
        Public Property ClaveGroup As String
        Public Property Iniciales As String

        Public Enum eStatus
            Active = 0
            Inactive = 1
        End Enum

        ''' <summary>
        ''' ClaveGroup and Iniciales have no key here.
        ''' </summary>
        Public Class FieldName

            Public Const Id As String = "Id"
            Public Const GroupId As String = "Group_Id"
            Public Const UserId As String = "User_Id"
            Public Const Status As String = "Status"
            Public Const CreateDate As String = "Create_Date"
            Public Const CreateUser As String = "Create_User"
        End Class
    End Class
End Namespace
