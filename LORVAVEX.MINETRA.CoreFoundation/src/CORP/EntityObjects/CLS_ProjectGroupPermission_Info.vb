' Holds one permission row that ties a project code and a group code to a Boolean Permit flag and
' a License string. The nested FieldName class supplies the upper-case column name for each of the
' five properties. Setters store values unchanged, with no checks that the codes are present.
Namespace CORP.EntityObjects

    Public Class CLS_ProjectGroupPermission_Info


        ''' <summary>
        ''' Id reads -1 until it is assigned. The Id of CLS_ProjectPermission_Info has no
        ''' initializer and starts at 0.
        ''' </summary>
        Private _Id As Integer = -1
        Public Property Id() As Integer
            Get
                Return Me._Id
            End Get
            Set(ByVal value As Integer)
                Me._Id = value
            End Set
        End Property

        Private _ProjectCode As String
        Public Property ProjectCode() As String
            Get
                Return Me._ProjectCode
            End Get
            Set(ByVal value As String)
                Me._ProjectCode = value
            End Set
        End Property

        Private _GroupCode As String
        Public Property GroupCode() As String
            Get
                Return Me._GroupCode
            End Get
            Set(ByVal value As String)
                Me._GroupCode = value
            End Set
        End Property

        ''' <summary>
        ''' A row whose Permit was never set reads False.
        ''' </summary>
        Private _Permit As Boolean
        Public Property Permit() As Boolean
            Get
                Return Me._Permit
            End Get
            Set(ByVal value As Boolean)
                Me._Permit = value
            End Set
        End Property


        Private _License As String
        Public Property License() As String
            Get
                Return Me._License
            End Get
            Set(ByVal value As String)
                Me._License = value
            End Set
        End Property

        Public Class FieldName
            ''' <summary>
            ''' The key column is named NUM_DOC, not ID. Every other constant is the property name
            ''' in upper case.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const ProjectCode As String = "PROJECT_CODE"
            Public Const GroupCode As String = "GROUP_CODE"
            Public Const Permit As String = "PERMIT"
            Public Const License As String = "LICENSE"
        End Class

    End Class

End Namespace
