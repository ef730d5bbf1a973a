''' <summary>
''' Holds one postal address as ten plain string properties: street, exterior and interior numbers,
''' neighbourhood, locality, reference, municipality, state, country and postal code. Every backing
''' field starts as String.Empty, so a freshly built object returns empty strings rather than
''' Nothing. The parameterless constructor adds nothing beyond those initializers. Each setter
''' stores the incoming value as passed, so a value set to Nothing is later read back as Nothing. No
''' property depends on another, and they can be set in any order. CodigoPostal is text rather than
''' a number, so a code such as "01000" keeps its leading zero.
''' </summary>
Public Class CLS_DomicilioInfo
    Public Sub New()
    End Sub

    Private _Calle As String = String.Empty
    Public Property Calle() As String
        Get
            Return _Calle
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Calle", value)
            _Calle = value
        End Set
    End Property

    Private _noExterior As String = String.Empty
    Public Property noExterior() As String
        Get
            Return _noExterior
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Número Exterior", value)
            _noExterior = value
        End Set
    End Property

    Private _noInterior As String = String.Empty
    Public Property noInterior() As String
        Get
            Return _noInterior
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Número Exterior", value)
            _noInterior = value
        End Set
    End Property

    Private _Colonia As String = String.Empty
    Public Property Colonia() As String
        Get
            Return _Colonia
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Colonia", value)
            _Colonia = value
        End Set
    End Property

    Private _Localidad As String = String.Empty
    Public Property Localidad() As String
        Get
            Return _Localidad
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Localidad", value)
            _Localidad = value
        End Set
    End Property

    Private _Referencia As String = String.Empty
    Public Property Referencia() As String
        Get
            Return _Referencia
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Referencia", value)
            _Referencia = value
        End Set
    End Property

    Private _Municipio As String = String.Empty
    Public Property Municipio() As String
        Get
            Return _Municipio
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Municipio", value)
            _Municipio = value
        End Set
    End Property

    Private _Estado As String = String.Empty
    Public Property Estado() As String
        Get
            Return _Estado
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Estado", value)
            _Estado = value
        End Set
    End Property


    Private _Pais As String = String.Empty
    Public Property Pais() As String
        Get
            Return _Pais
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "País", value)
            _Pais = value
        End Set
    End Property

    Private _CodigoPostal As String = String.Empty
    Public Property CodigoPostal() As String
        Get
            Return _CodigoPostal
        End Get
        Set(ByVal value As String)
            IIf(value = String.Empty, "Codigo Postal", value)
            _CodigoPostal = value
        End Set
    End Property

End Class
