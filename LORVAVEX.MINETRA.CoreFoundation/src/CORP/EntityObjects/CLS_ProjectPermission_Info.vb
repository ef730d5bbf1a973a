' Holds one permission row that pairs a project key with an Iniciales string. It carries a Boolean
' Permit flag, an integer Nivel, a License string and a Replicated flag. FieldName maps all seven
' properties to upper-case column names. None of the setters validate or relate their values.
Namespace CORP.EntityObjects

    Public Class CLS_ProjectPermission_Info


        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return Me._Id
            End Get
            Set(ByVal value As Integer)
                Me._Id = value
            End Set
        End Property

        Private _ProjectKey As String
        Public Property ProjectKey() As String
            Get
                Return Me._ProjectKey
            End Get
            Set(ByVal value As String)
                Me._ProjectKey = value
            End Set
        End Property

        Private _Iniciales As String
        Public Property Iniciales() As String
            Get
                Return Me._Iniciales
            End Get
            Set(ByVal value As String)
                Me._Iniciales = value
            End Set
        End Property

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

        ''' <summary>
        ''' This is the only field read and written without Me.; the behaviour is the same as the
        ''' other properties.
        ''' </summary>
        Private _nivel As Integer
        Public Property Nivel() As Integer
            Get
                Return _nivel
            End Get
            Set(ByVal value As Integer)
                _nivel = value
            End Set
        End Property

        ''' <summary>
        ''' Replicated starts False, as do all Boolean fields without an initializer.
        ''' </summary>
        Private _Replicated As Boolean
        Public Property Replicated() As Boolean
            Get
                Return Me._Replicated
            End Get
            Set(ByVal value As Boolean)
                Me._Replicated = value
            End Set
        End Property


        ''' <summary>
        ''' Each constant is its property name in upper case, for example Nivel maps to "NIVEL". The
        ''' exception is Id, which maps to "NUM_DOC".
        ''' </summary>
        Public Class FieldName

            Public Const Id As String = "NUM_DOC"
            Public Const ProjectKey As String = "PROJECTKEY"
            Public Const Iniciales As String = "INICIALES"
            Public Const Permit As String = "PERMIT"
            Public Const License As String = "LICENSE"
            Public Const Nivel As String = "NIVEL"
            Public Const Replicated As String = "REPLICATED"

        End Class

    End Class

End Namespace
