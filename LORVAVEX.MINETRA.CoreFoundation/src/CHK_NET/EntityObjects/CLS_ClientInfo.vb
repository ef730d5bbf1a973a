Namespace CHK_NET.EntityObjects
    ''' <summary> Client entity </summary>
    Public Class CLS_ClientInfo

        ''' <summary> client id </summary>
        Public Property Id As Integer

        ''' <summary> client code </summary>
        Public Property Code As String = String.Empty
        ''' <summary> client name </summary>
        Public Property Name As String = String.Empty
        ''' <summary> client address </summary>
        Public Property Address As String = String.Empty
        ''' <summary> client email </summary>
        Public Property Email As String = String.Empty
        ''' <summary> client password </summary>
        Public Property Password As String = String.Empty
        ''' <summary> some comments/notes </summary>
        Public Property Comments As String = String.Empty
        ''' <summary> creation date </summary>
        Public Property CreationDate As Date
        ''' <summary> parent's id </summary>
        Public Property ParentId As Integer
        ''' <summary> type of client </summary>
        Public Property ClientType As eClientType
        ''' <summary> phone number </summary>
        Public Property PhoneNumber As String = String.Empty

        ''' <summary> field names </summary>
        Public Class FieldName
            ''' <summary> id </summary>
            Public Const Id As String = "ID"
            ''' <summary> code </summary>
            Public Const Code As String = "CVE_CLIENTE"
            ''' <summary> name </summary>
            Public Const Name As String = "NOMBRE"
            ''' <summary> address </summary>
            Public Const Address As String = "DIRECCION"
            ''' <summary> email </summary>
            Public Const Email As String = "CORREO"
            ''' <summary> password </summary>
            Public Const Password As String = "PASSWORD"
            ''' <summary> comments </summary>
            Public Const Comments As String = "COMO"
            ''' <summary> creation date </summary>
            Public Const CreationDate As String = "FHA_ALTA"
            ''' <summary> parent id </summary>
            Public Const ParentId As String = "CVE_PADRE"
            ''' <summary> type of client </summary>
            Public Const ClientType As String = "TIPO_CLIENTE"
            ''' <summary> phone number </summary>
            Public Const PhoneNumber As String = "TELEFONO"
        End Class

        ''' <summary> the type of client </summary>
        Public Enum eClientType As Integer
            ''' <summary> normal client </summary>
            Normal = 0
            ''' <summary> a reseller client </summary>
            Reseller = 1
        End Enum

    End Class

End Namespace
