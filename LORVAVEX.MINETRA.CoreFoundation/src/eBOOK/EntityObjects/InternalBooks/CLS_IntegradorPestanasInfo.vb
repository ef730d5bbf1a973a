' Describes one tab page tied to an integrator configuration through IdConfiguracion: the book and
' view it shows, its OrderIndex, and how its records relate to a parent through eRelationType and
' a relation field. FieldName stores RelationFieldName under RelationField.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_IntegradorPestanasInfo
#Region "Tipos de relación"
    Public Enum eRelationType
        ''' <summary>
        ''' The values are given explicitly, so their numbers stay fixed if members are reordered or
        ''' added.
        ''' </summary>
        OneToOne = 0
        OneToMany = 1
        Detail = 2
    End Enum
#End Region
#Region "Clase de campos de la base de datos"
    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const BookId As String = "BookId"
        Public Const PageName As String = "PageName"
        Public Const PageDescription As String = "PageDescription"
        Public Const RelationType As String = "RelationType"
        Public Const RelationFieldName As String = "RelationField"
        Public Const IdConfiguracion As String = "IdConfiguracion"
        Public Const ViewId As String = "ViewId"
        Public Const OrderIndex As String = "OrderIndex"
        Public Const CampoPadreRelacional As String = "CampoPadreRelacional"
    End Class
#End Region

#Region "Propiedades"
    Public Property Id() As Integer
    Public Property BookId() As Integer
    Public Property PageName() As String = String.Empty
    Public Property PageDescription() As String = String.Empty
    Public Property RelationType() As eRelationType
    Public Property RelationFieldName() As String = String.Empty
    Public Property IdConfiguracion() As Integer
    Public Property ViewId() As Integer
    Public Property OrderIndex() As Integer
    ''' <summary>
    ''' There is no initializer, unlike the other string properties, so this starts as Nothing
    ''' rather than an empty string.
    ''' </summary>
    Public Property CampoPadreRelacional As String
#End Region
End Class
End Namespace
