' Carries a search key, its description and the TipoPolizaSAT value as three string properties
' over private fields, with the nested FieldNames class giving a constant field name for each. The
' setters store whatever they receive, with no trimming or validation.
Imports LORVAVEX.MINETRA.CoreFoundation.Core.Attributes

Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_ClaveBusquedaInfo

#Region "Atributos privados"
    ''' <summary>
    ''' All three fields start as Nothing, so an unset key stays distinct from an empty one.
    ''' </summary>
    Private m_CveBusqueda As String
    Private m_Descripcion As String
    Private m_TipoPolizaSAT As String
#End Region

#Region "Propiedades"
        Public Property CveBusqueda() As String
            Get
                Return m_CveBusqueda
            End Get
            Set(ByVal Value As String)
                m_CveBusqueda = Value
            End Set
        End Property
        Public Property Descripcion() As String
            Get
                Return m_Descripcion
            End Get
            Set(ByVal Value As String)
                m_Descripcion = Value
            End Set
        End Property
        Public Property TipoPolizaSAT() As String
            Get
                Return m_TipoPolizaSAT
            End Get
            Set(ByVal Value As String)
                m_TipoPolizaSAT = Value
            End Set
    End Property
#End Region

    Public Class FieldNames
        Public Const CveBusqueda As String = "CveBusqueda"
        Public Const Descripcion As String = "Descripcion"
        Public Const CveEquivContpaq As String = "CveEquivContpaq"
        Public Const TipoPolizaSAT As String = "TipoPolizaSAT"
    End Class

    End Class
End Namespace
