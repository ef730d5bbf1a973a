' Holds one product record as mutable properties, with a nested FieldName class giving the
' database column name for each property. The constructor gives Code, Name and Description empty
' strings and sets CategoryId to -1 and Price to 0. CurrencyId starts at 1 from its field
' initializer, and every other value keeps its type default until set. Column names mostly differ
' from property names (Id maps to "NUM_DOC", Code to "Clave"), so code moving data between rows
' and this object must use the FieldName constants. No property validates its value or depends on
' another, so they can be set in any order.
Namespace eBOOK.EntityObjects.DefaultBooks

    ''' <summary>
    ''' Entity: Product
    ''' </summary>
    Public Class CLS_ProductInfo

        '*******************************************************
        'Attributes of the class
        '-------------------------------------------------------
        'this class was generated based on the columns of the table
        'you can add more attributes here...
        '*******************************************************
        Public Sub New()
            ' The text fields start as empty strings rather than Nothing, so a new product's Code,
            ' Name and Description can be read or compared without a null check. The
            ' auto-properties further down get no such default and start as Nothing.
            m_Code = String.Empty
            m_Name = String.Empty
            m_Description = String.Empty
            ' A new product carries -1 here, not the Integer default of 0, so a test for an unset
            ' category must compare against -1.
            m_CategoryId = -1
            m_Price = 0
        End Sub
        Public Property RFCProveedor() As String
        Public Property RazonSocialProveedor() As String
        ''' <summary>
        ''' The backing fields are Protected, so a derived class can read or change them directly
        ''' without going through the property.
        ''' </summary>
        Protected m_Id As Long
        Public Property Id() As Long
            Get
                Return m_Id
            End Get
            Set(ByVal Value As Long)
                m_Id = Value
            End Set
        End Property

        Protected m_Code As String
        Public Property Code() As String
            Get
                Return m_Code
            End Get
            Set(ByVal Value As String)
                m_Code = Value
            End Set
        End Property

        Protected m_Name As String
        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal Value As String)
                m_Name = Value
            End Set
        End Property

        Protected m_Description As String
        Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal Value As String)
                m_Description = Value
            End Set
        End Property
        ''' <summary>
        ''' Int32 and Integer are the same type in VB, so the field and the property agree.
        ''' </summary>
        Protected m_CategoryId As Int32
        Public Property CategoryId() As Integer
            Get
                Return m_CategoryId
            End Get
            Set(ByVal Value As Integer)
                m_CategoryId = Value
            End Set
        End Property

        Protected m_Price As Decimal
        Public Property Price() As Decimal
            Get
                Return m_Price
            End Get
            Set(ByVal Value As Decimal)
                m_Price = Value
            End Set
        End Property

        ''' <summary>
        ''' The constructor never sets m_Tax, so it stays 0D until assigned. Its column constant in
        ''' FieldName is named Taxes, not Tax.
        ''' </summary>
        Protected m_Tax As Decimal
        Public Property Tax() As Decimal
            Get
                Return m_Tax
            End Get
            Set(ByVal Value As Decimal)
                m_Tax = Value
            End Set
        End Property

        'add more attributes here...
        Dim m_CurrencyId As Integer = 1
        ''' <summary>
        ''' Unlike the other backing fields, m_CurrencyId is declared with Dim at class level, which
        ''' makes it Private, so derived classes must go through this property. Its initializer runs
        ''' before the constructor body, so every new product reports currency 1.
        ''' </summary>
        Public Property CurrencyId() As Integer
            Get
                Return m_CurrencyId
            End Get
            Set(ByVal Value As Integer)
                m_CurrencyId = Value
            End Set
        End Property
        Public Property BarCode As String
        Public Property MeasureUnit As String
        Public Property AccountNumber As String
        Public Property PackingUnit As String
        Public Property Group1 As String
        Public Property Group2 As String
        Public Property PackingQuantity As Double
        Public Property MeasureUnitQuantity As Double
        Public Property MinimumQuantity As Double
        Public Property MaximumQuantity As Double
        Public Property Price2 As Decimal
        Public Property Price3 As Decimal
        Public Property Price4 As Decimal
        Public Property Weight As Double
        Public Property ApplicableTaxes As String
        Public Property ApplicableTaxesMultId As Integer
        Public Property MonetaryStock As Decimal
        Public Property QuantityStock As Double
        Public Property LastEntryPrice As Decimal
        ''' <summary>
        ''' Date is a value type here, not nullable. An unset LastEntryDate or LastOutputDate reads
        ''' as Date.MinValue rather than Nothing, and any code testing for "no date" must check for
        ''' that value.
        ''' </summary>
        Public Property LastEntryDate As Date
        Public Property LastOutputPrice As Decimal
        Public Property LastOutputDate As Date
        Public Property FactorConversion As String
        Public Property ClaveIngrediente As String
        ''' <summary>
        ''' PrecioMinimo, PrecioMaximo and IEPS are Double while Price through Price4 are Decimal,
        ''' so comparing them needs an explicit conversion between the two types.
        ''' </summary>
        Public Property PrecioMinimo As Double
        Public Property PrecioMaximo As Double
        Public Property IEPS As Double
        Public Property AfectaExistencia As String
        Public Property ClaveProdServ As String
        Public Property ClaveUnidad As String
        Public Property Descuento As String
        Public Property AgrupadorSAT As String
        Public Property ValidaCtaContable As Integer
        Public Property CostoFijo As Integer
        Public Property CuentaCompaq As Integer
        ''' <summary>
        ''' Esrecurrente is the only Boolean property; a new product starts as False.
        ''' </summary>
        Public Property Esrecurrente As Boolean
        Public Property impuesto_multid As Integer
        Public Property ObjetoImpuesto As String
        ''' <summary>
        ''' Fields that belongs to the the table Product
        ''' </summary>
        Public Class FieldName
            ''' <summary>
            ''' Each constant is the column name to use when reading or writing the matching
            ''' property. For example, reading Name means looking up column "Descripcion", while
            ''' Description comes from "DescripcionLarga".
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Code As String = "Clave"
            Public Const Name As String = "Descripcion"
            Public Const Description As String = "DescripcionLarga"
            Public Const CategoryId As String = "IdCategoria"
            Public Const Price As String = "ValorUnitario"
            Public Const Taxes As String = "Impuesto"
            Public Const CurrencyId As String = "IdMoneda"
            Public Const BarCode As String = "CodigoProducto"
            Public Const MeasureUnit As String = "Medida"
            Public Const AccountNumber As String = "CveCtaContable"
            Public Const PackingUnit As String = "Empaque"
            Public Const Group1 As String = "Agrupacion1"
            Public Const Group2 As String = "Agrupacion2"
            Public Const PackingQuantity As String = "CanEmp"
            Public Const MeasureUnitQuantity As String = "CanUM"
            Public Const MinimumQuantity As String = "CantidadMinima"
            Public Const MaximumQuantity As String = "CantidadMaxima"
            Public Const Price2 As String = "PrecioDeVenta2"
            Public Const Price3 As String = "PrecioDeVenta3"
            Public Const Price4 As String = "PrecioDeVenta4"
            Public Const Weight As String = "Peso"
            Public Const ApplicableTaxes As String = "Impuestos"
            ''' <summary>
            ''' ApplicableTaxesMultId and impuesto_multid map to two different columns,
            ''' "Impuestos_multid" and "impuesto_multid", so they must not be read from the same
            ''' one.
            ''' </summary>
            Public Const ApplicableTaxesMultId As String = "Impuestos_multid"
            Public Const MonetaryStock As String = "Exis_TeorC"
            Public Const QuantityStock As String = "Exis_TeorU"
            Public Const LastEntryPrice As String = "Ult_Prec"
            Public Const LastEntryDate As String = "fha_ent"
            Public Const LastOutputPrice As String = "Ult_Prsa"
            Public Const LastOutputDate As String = "fhaSal"
            Public Const FactorConversion As String = "factor_con"
            Public Const ClaveIngrediente As String = "Cve_Ingred"
            ''' <summary>
            ''' From here on, several constants use the property's own name as the column name,
            ''' unlike the renamed columns above.
            ''' </summary>
            Public Const RazonSocialProveedor As String = "RazonSocialProveedor"
            Public Const RFCProveedor As String = "RFCProveedor"
            Public Const PrecioMinimo As String = "PrecioMinimo"
            Public Const PrecioMaximo As String = "PrecioMaximo"
            Public Const IEPS As String = "IEPS"
            Public Const AfectaExistencia As String = "AfectaExistencia"
            Public Const AgrupadorSAT As String = "AgrupadorSAT"
            Public Const ClaveProdServ As String = "ClaveProdServ"
            Public Const ClaveUnidad As String = "ClaveUnidad"
            Public Const Descuento As String = "Descuento"
            Public Const ValidaCtaContable As String = "ValidaCtaContable"
            Public Const CostoFijo As String = "CostoFijo"
            Public Const CuentaCompaq As String = "CuentaCompaq"
            Public Const Esrecurrente As String = "Esrecurrente"
            Public Const impuesto_multid As String = "impuesto_multid"
            ''' <summary>
            ''' The column name "ObjetoImp" is shorter than the property name ObjetoImpuesto, so the
            ''' property name cannot be used as the column name.
            ''' </summary>
            Public Const ObjetoImpuesto As String = "ObjetoImp"
        End Class

    End Class


End Namespace
