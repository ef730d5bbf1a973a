' Holds one document-substitution record as plain get/set properties over private fields, with no
' checks, so any value, including Nothing for the strings, is stored exactly as given. The
' identifiers come in pairs: one set for the request side (signer group and initials) and one for
' the substitution side, plus the replaced and replacing document identifiers, a reason, a step
' order, a date and two integer flags. The nested FieldNames class gives a string constant for
' each property, so code that maps this object to named fields can use the constants instead of
' literal text.
Imports LORVAVEX.MINETRA.CoreFoundation.Core.Attributes

Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_CicloDocSustitutoInfo
#Region "Atributos privados"
        Private m_Id As Integer
        ''' <summary>
        ''' These identifiers are Double, and only m_Id is Integer, so code that compares or
        ''' converts them must handle floating-point values; whole numbers up to 2^53 are held
        ''' exactly.
        ''' </summary>
        Private m_BookId As Double
        Private m_IdCiclo As Double
        Private m_GrupoFirmanteIdSolicitud As Double
        ''' <summary>
        ''' String fields start as Nothing, not String.Empty, until a setter runs.
        ''' </summary>
        Private m_InicialesSolicitante As String
        Private m_IdDoctoSustituido As Double
        Private m_MotivoSustitucion As String
        Private m_OrdenPasoOrigenSustitucion As Double
        Private m_GrupoFirmanteIdSustituyo As Double
        Private m_InicialesSustituyo As String
        Private m_IdDoctoSustituto As Double
        ''' <summary>
        ''' Date is a value type, so an instance whose date is never set holds Date.MinValue rather
        ''' than Nothing; code that looks for a missing date must compare against that value.
        ''' </summary>
        Private m_FechaSustitucion As Date
        ''' <summary>
        ''' Both flags are Integer, not Boolean, and no range is enforced, so any Integer is
        ''' accepted and the caller decides what each number means.
        ''' </summary>
        Private m_DescartaDoctoSustituido As Integer
        Private m_Sustituido As Integer
#End Region

#Region "Propiedades"
        Public Property Id() As Integer
            Get
                Return m_Id
            End Get
            Set(ByVal Value As Integer)
                m_Id = Value
            End Set
        End Property
        Public Property BookId() As Double
            Get
                Return m_BookId
            End Get
            Set(ByVal Value As Double)
                m_BookId = Value
            End Set
        End Property
        Public Property IdCiclo() As Double
            Get
                Return m_IdCiclo
            End Get
            Set(ByVal Value As Double)
                m_IdCiclo = Value
            End Set
        End Property
        Public Property GrupoFirmanteIdSolicitud() As Double
            Get
                Return m_GrupoFirmanteIdSolicitud
            End Get
            Set(ByVal Value As Double)
                m_GrupoFirmanteIdSolicitud = Value
            End Set
        End Property
        Public Property InicialesSolicitante() As String
            Get
                Return m_InicialesSolicitante
            End Get
            Set(ByVal Value As String)
                m_InicialesSolicitante = Value
            End Set
        End Property
        Public Property IdDoctoSustituido() As Double
            Get
                Return m_IdDoctoSustituido
            End Get
            Set(ByVal Value As Double)
                m_IdDoctoSustituido = Value
            End Set
        End Property
        Public Property MotivoSustitucion() As String
            Get
                Return m_MotivoSustitucion
            End Get
            Set(ByVal Value As String)
                m_MotivoSustitucion = Value
            End Set
        End Property
        Public Property OrdenPasoOrigenSustitucion() As Double
            Get
                Return m_OrdenPasoOrigenSustitucion
            End Get
            Set(ByVal Value As Double)
                m_OrdenPasoOrigenSustitucion = Value
            End Set
        End Property
        Public Property GrupoFirmanteIdSustituyo() As Double
            Get
                Return m_GrupoFirmanteIdSustituyo
            End Get
            Set(ByVal Value As Double)
                m_GrupoFirmanteIdSustituyo = Value
            End Set
        End Property
        Public Property InicialesSustituyo() As String
            Get
                Return m_InicialesSustituyo
            End Get
            Set(ByVal Value As String)
                m_InicialesSustituyo = Value
            End Set
        End Property
        Public Property IdDoctoSustituto() As Double
            Get
                Return m_IdDoctoSustituto
            End Get
            Set(ByVal Value As Double)
                m_IdDoctoSustituto = Value
            End Set
        End Property
        Public Property FechaSustitucion() As Date
            Get
                Return m_FechaSustitucion
            End Get
            Set(ByVal Value As Date)
                m_FechaSustitucion = Value
            End Set
        End Property
        Public Property DescartaDoctoSustituido() As Integer
            Get
                Return m_DescartaDoctoSustituido
            End Get
            Set(ByVal Value As Integer)
                m_DescartaDoctoSustituido = Value
            End Set
        End Property
        Public Property Sustituido() As Integer
            Get
                Return m_Sustituido
            End Get
            Set(ByVal Value As Integer)
                m_Sustituido = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' These are Const values, so they are copied into any assembly that uses them, and a
        ''' changed value reaches that assembly only after it is rebuilt.
        ''' </summary>
        Public Class FieldNames
            ''' <summary>
            ''' Id maps to "Num_Doc", not "Id"; every other constant here equals its property name,
            ''' so looking up a field by the property name fails only for Id.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const BookId As String = "BookId"
            Public Const IdCiclo As String = "IdCiclo"
            Public Const GrupoFirmanteIdSolicitud As String = "GrupoFirmanteIdSolicitud"
            Public Const InicialesSolicitante As String = "InicialesSolicitante"
            Public Const IdDoctoSustituido As String = "IdDoctoSustituido"
            Public Const MotivoSustitucion As String = "MotivoSustitucion"
            Public Const OrdenPasoOrigenSustitucion As String = "OrdenPasoOrigenSustitucion"
            Public Const GrupoFirmanteIdSustituyo As String = "GrupoFirmanteIdSustituyo"
            Public Const InicialesSustituyo As String = "InicialesSustituyo"
            Public Const IdDoctoSustituto As String = "IdDoctoSustituto"
            Public Const FechaSustitucion As String = "FechaSustitucion"
            Public Const DescartaDoctoSustituido As String = "DescartaDoctoSustituido"
            Public Const Sustituido As String = "Sustituido"
        End Class
    End Class

End Namespace
