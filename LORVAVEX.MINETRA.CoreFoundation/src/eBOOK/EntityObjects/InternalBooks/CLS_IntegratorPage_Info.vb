' Describes one page of an integrator configuration, tied back to its configuration through
' ConfigurationKey and placed by OrderIndex. A page is either a capture or a query page, relates
' to its parent one-to-one or one-to-many, and names the book, view and report it uses.
' FieldsRelations lists the parent-to-child field pairs that join the page to its parent, and
' FieldNames with its nested Details class gives the stored names for the header and for those
' detail rows.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_IntegratorPage_Info
#Region "Definicion de propiedades"
    Public Property Id As Integer
    Public Property ConfigurationKey As String
    Public Property Name As String
    Public Property Description As String
    Public Property RelationType As eRelationType
    Public Property OrderIndex As Integer
    Public Property PageType As ePageType
    Public Property BookName As String
    Public Property ViewKey As String
    Public Property ReportKey As String
    ''' <summary>
    ''' Starts as an empty list, so callers can add relations without first assigning one.
    ''' </summary>
    Public Property FieldsRelations As New List(Of CLS_FieldRelation_Info)
#End Region

    Public Enum eRelationType
        <ComponentModel.Description("Uno a Uno")> ONE_TO_ONE
        <ComponentModel.Description("Uno a Muchos")> ONE_TO_MANY
    End Enum

    Public Enum ePageType
        <ComponentModel.Description("Captura")> CAPTURE
        <ComponentModel.Description("Consulta")> QUERY
    End Enum

    ''' <summary>
    ''' One join pair: ParentFieldName on the parent side matched to FieldName on this page.
    ''' </summary>
    Public Class CLS_FieldRelation_Info
        Public Property Id As Integer
        Public Property ParentFieldName As String
        Public Property FieldName As String
    End Class

#Region "Definicion de campos"
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const ConfigurationKey As String = "ConfigurationKey"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const RelationType As String = "RelationType"
        Public Const OrderIndex As String = "OrderIndex"
        Public Const PageType As String = "PageType"
        Public Const BookName As String = "BookName"
        Public Const ViewKey As String = "ViewKey"
        Public Const ReportKey As String = "ReportKey"

        ''' <summary>
        ''' Names for detail rows; their Id is "idDet", kept apart from the header's "NUM_DOC".
        ''' </summary>
        Public Class Details
            Public Const Id As String = "idDet"
            Public Const ParentFieldName As String = "ParentFieldName"
            Public Const FieldName As String = "FieldName"
        End Class

    End Class
#End Region
End Class
End Namespace
