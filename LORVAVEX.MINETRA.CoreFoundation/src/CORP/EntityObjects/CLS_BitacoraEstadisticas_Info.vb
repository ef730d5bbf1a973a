' Holds one log entry as sixteen read/write properties, plus a nested FieldName class that gives
' the column name for each property. The import brings the members of CLS_BitacoraInfo into scope,
' and LogType's type eType is written unqualified. No property validates or depends on another.
' Code that fills or saves a record is expected to pair each property with the matching FieldName
' constant.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo

Namespace CORP.EntityObjects

    ''' <summary>
    ''' Properties only store and return their backing fields. Defaults come from field initializers
    ''' or the language: 0 for Integer, False for Boolean, Nothing for String and DateTime.MinValue
    ''' for DateTime.
    ''' </summary>
    Public Class CLS_BitacoraEstadisticas_Info


        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return Me._Id
            End Get
            Set(ByVal value As Integer)
                Me._Id = value
            End Set
        End Property

        ''' <summary>
        ''' UserId reads -1 until it is assigned. Id, ElmtBita, ProjectId and SendAttempts have no
        ''' initializer and start at 0.
        ''' </summary>
        Private _UserId As Integer = -1
        Public Property UserId() As Integer
            Get
                Return Me._UserId
            End Get
            Set(ByVal value As Integer)

                Me._UserId = value
            End Set
        End Property

        ''' <summary>
        ''' An entry whose CreationDate was never set returns DateTime.MinValue, not the current
        ''' time.
        ''' </summary>
        Private _CreationDate As DateTime
        Public Property CreationDate() As DateTime
            Get
                Return Me._CreationDate
            End Get
            Set(ByVal value As DateTime)

                Me._CreationDate = value
            End Set
        End Property

        ''' <summary>
        ''' LogType starts at eType's zero value until it is assigned.
        ''' </summary>
        Private _LogType As eType
        Public Property LogType() As eType
            Get
                Return Me._LogType
            End Get
            Set(ByVal value As eType)

                Me._LogType = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the address class, the string fields here have no initializer, so Message,
        ''' Station and the other strings read Nothing until they are set.
        ''' </summary>
        Private _Message As String
        Public Property Message() As String
            Get
                Return Me._Message
            End Get
            Set(ByVal value As String)

                Me._Message = value
            End Set
        End Property

        Private _Station As String
        Public Property Station() As String
            Get
                Return Me._Station
            End Get
            Set(ByVal value As String)

                Me._Station = value
            End Set
        End Property

        Private _ModuBita As String
        Public Property ModuBita() As String
            Get
                Return Me._ModuBita
            End Get
            Set(ByVal value As String)

                Me._ModuBita = value
            End Set
        End Property

        Private _FormBita As String
        Public Property FormBita() As String
            Get
                Return Me._FormBita
            End Get
            Set(ByVal value As String)

                Me._FormBita = value
            End Set
        End Property

        Private _UsriniBita As String
        Public Property UsriniBita() As String
            Get
                Return Me._UsriniBita
            End Get
            Set(ByVal value As String)

                Me._UsriniBita = value
            End Set
        End Property

        Private _ElmtBita As Integer
        Public Property ElmtBita() As Integer
            Get
                Return Me._ElmtBita
            End Get
            Set(ByVal value As Integer)

                Me._ElmtBita = value
            End Set
        End Property

        Private _ProjectId As Integer
        Public Property ProjectId() As Integer
            Get
                Return Me._ProjectId
            End Get
            Set(ByVal value As Integer)

                Me._ProjectId = value
            End Set
        End Property

        ''' <summary>
        ''' Enviado starts False and SendAttempts starts 0. Nothing in this class changes either
        ''' value when the other is set.
        ''' </summary>
        Private _Enviado As Boolean
        Public Property Enviado() As Boolean
            Get
                Return Me._Enviado
            End Get
            Set(ByVal value As Boolean)
                Me._Enviado = value
            End Set
        End Property

        Private _Version As String
        Public Property Version() As String
            Get
                Return Me._Version
            End Get
            Set(ByVal value As String)
                Me._Version = value
            End Set
        End Property

        Private _SendAttempts As Integer
        Public Property SendAttempts() As Integer
            Get
                Return Me._SendAttempts
            End Get
            Set(ByVal value As Integer)
                Me._SendAttempts = value
            End Set
        End Property

        Private _UsrNameBita As String
        Public Property UsrNameBita() As String
            Get
                Return Me._UsrNameBita
            End Get
            Set(ByVal value As String)
                Me._UsrNameBita = value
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
        ''' Five constants name a column that differs from the property. For example, CreationDate
        ''' maps to "FhaBita", UserId to "UserBita" and Message to "DescBita". The other eleven
        ''' constants reuse the property name.
        ''' </summary>
        Public Class FieldName

            ''' <summary>
            ''' In this class the key column is literally "Id", whereas the permission and CRM
            ''' classes name their key column num_doc or NUM_DOC.
            ''' </summary>
            Public Const Id As String = "Id"
            Public Const UserId As String = "UserBita"
            Public Const CreationDate As String = "FhaBita"
            Public Const LogType As String = "TipoBita"
            Public Const Message As String = "DescBita"
            Public Const Station As String = "NetBita"
            Public Const ModuBita As String = "ModuBita"
            Public Const FormBita As String = "FormBita"
            Public Const UsriniBita As String = "UsriniBita"
            Public Const ElmtBita As String = "ElmtBita"
            Public Const ProjectId As String = "ProjectId"
            Public Const Enviado As String = "Enviado"
            Public Const Version As String = "Version"
            Public Const SendAttempts As String = "SendAttempts"
            Public Const UsrNameBita As String = "UsrNameBita"
            Public Const License As String = "License"

        End Class


    End Class

End Namespace
