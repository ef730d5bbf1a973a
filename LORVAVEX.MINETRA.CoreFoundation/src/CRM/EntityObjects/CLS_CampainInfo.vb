' Holds a record with a Long Id and two text properties, Name and Description, plus the matching
' column names. Both strings start as String.Empty.
Namespace CRM.EntityObjects
    Public Class CLS_CampainInfo

        ''' <summary>
        ''' Id is Long here, while the other entity classes in these files use Integer. Values above
        ''' 2147483647 fit in this class but not in those.
        ''' </summary>
        Private _Id As Long
        Public Property Id() As Long
            Get
                Return Me._Id
            End Get
            Set(ByVal value As Long)
                Me._Id = value
            End Set
        End Property

        Private _Name As String = String.Empty
        Public Property Name() As String
            Get
                Return Me._Name
            End Get
            Set(ByVal value As String)
                Me._Name = value
            End Set
        End Property

        Private _Description As String = String.Empty
        Public Property Description() As String
            Get
                Return Me._Description
            End Get
            Set(ByVal value As String)
                Me._Description = value
            End Set
        End Property

        ''' <summary>
        ''' Id maps to the lower-case "num_doc"; Name and Description map to columns of the same
        ''' name.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "num_doc"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
        End Class
    End Class

End Namespace
