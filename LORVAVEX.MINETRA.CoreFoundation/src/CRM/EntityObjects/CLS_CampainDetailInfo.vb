' Holds one detail row that links a CampainIdId and a CompanyId, both integers, under its own Id.
' All three start at 0 and are stored as given.
Namespace CRM.EntityObjects
    Public Class CLS_CampainDetailInfo

        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return Me._Id
            End Get
            Set(ByVal value As Integer)
                Me._Id = value
            End Set
        End Property

        Private _CampainIdId As Integer
        Public Property CampainIdId() As Integer
            Get
                Return Me._CampainIdId
            End Get
            Set(ByVal value As Integer)
                Me._CampainIdId = value
            End Set
        End Property

        Private _CompanyId As Integer
        Public Property CompanyId() As Integer
            Get
                Return Me._CompanyId
            End Get
            Set(ByVal value As Integer)
                Me._CompanyId = value
            End Set
        End Property

        ''' <summary>
        ''' These constants are not named after their properties: Id uses IdField ("num_doc"),
        ''' CampainIdId uses Campain ("CampainId") and CompanyId uses Company ("CompanyId"). Look
        ''' them up by these names.
        ''' </summary>
        Public Class FieldName
            Public Const IdField As String = "num_doc"
            Public Const Campain As String = "CampainId"
            Public Const Company As String = "CompanyId"
        End Class

    End Class

End Namespace
