' Holds one client or provider record as a plain property bag with no behaviour. CLS_ClientInfo
' carries the values, its nested FieldName class supplies the string keys paired with them, and
' eRFCType gives RFCType its two values. Most keys equal their property's name, so code can pair
' them by name, but a few differ and must be mapped by hand. Nothing here validates or converts
' data; each property simply starts at its declared or type default until a caller sets it.
Namespace eBOOK.EntityObjects.DefaultBooks

    ''' <summary>
    ''' A new instance starts with String.Empty in most text properties, but Nothing in those
    ''' without an initializer. Integers start at 0, IsActive at False and RFCType at National, so
    ''' code reading a fresh object must tell unset text apart by these defaults.
    ''' </summary>
    Public Class CLS_ClientInfo

        ''' <summary>
        ''' Only constants live here, and each value is the key text itself, which is not always the
        ''' constant's name. Lookups should use the constant rather than a property name.
        ''' </summary>
        Public Class FieldName

            ''' <summary>
            ''' The key for Id is "num_doc", not "Id", so a lookup built from the property name
            ''' would miss this column.
            ''' </summary>
            Public Const Id As String = "num_doc"
            Public Const Clave As String = "Clave"
            Public Const RFC As String = "RFC"
            Public Const NombreComercial As String = "NombreComercial"
            Public Const RazonSocial As String = "RazonSocial"
            Public Const Calle As String = "Calle"
            Public Const NoExterior As String = "NoExterior"
            Public Const NoInterior As String = "NoInterior"
            Public Const Referencia As String = "Referencia"
            Public Const Colonia As String = "Colonia"
            Public Const Localidad As String = "Localidad"
            Public Const Municipio As String = "Municipio"
            Public Const Estado As String = "Estado"
            Public Const Pais As String = "Pais"
            Public Const Telefono As String = "Telefono"
            Public Const Telefono2 As String = "Telefono2"
            Public Const Fax As String = "Fax"
            Public Const Web As String = "Web"
            Public Const Observaciones As String = "Observaciones"
            Public Const IdPais As String = "IdPais"
            Public Const IdEstado As String = "IdEstado"
            Public Const CodigoPostal As String = "CodigoPostal"
            ''' <summary>
            ''' No property of CLS_ClientInfo is named ParentId; the class holds EmpresaPadre
            ''' instead. Matching keys to properties by name finds no partner for either one.
            ''' </summary>
            Public Const ParentId As String = "ParentId"
            Public Const IsActive As String = "IsActive"
            Public Const RFCType As String = "RFCType"
            Public Const CoreBusinessId As String = "CoreBusinessId"
            Public Const ExecutiveId As String = "ExecutiveId"
            Public Const MarketSegmentId As String = "MarketSegmentId"
            Public Const Email As String = "Email"
            Public Const StatusId As String = "StatusId"
            ''' <summary>
            ''' ControlInterno's key is "RefCliente". This is a second place where key text and
            ''' property name differ.
            ''' </summary>
            Public Const ControlInterno As String = "RefCliente"
            Public Const DiasCredito As String = "DiasCredito"
            Public Const DescDepartamento As String = "DescDepartamento"
            Public Const Departamento As String = "Departamento"
            Public Const DescCtaContable As String = "DescCtaContable"
            Public Const ClaveCliente As String = "ClaveCliente"
            Public Const ClaveProveedor As String = "ClaveProveedor"
            Public Const CveCtaContable As String = "CveCtaContable"
            Public Const CveCtaContableExtra As String = "CveCtaContableExtra"
            Public Const CveDeptoContableExtra As String = "CveDeptoContableExtra"
            Public Const cxpFormaPago As String = "cxpFormaPago"
            Public Const CtaDestSAT As String = "CtaDestSAT"
            Public Const BancoDestNalSAT As String = "BancoDestNalSAT"
            Public Const BancoDestExtranjeroSAT As String = "BancoDestExtranjeroSAT"
            Public Const NumCtaPago As String = "NumCtaPago"
            Public Const AgrupadorSAT As String = "AgrupadorSAT"
            Public Const Grupo As String = "Grupo"
            Public Const ResidenciaFiscal As String = "ResidenciaFiscal"
            Public Const NumRegIdTrib As String = "NumRegIdTrib"
            Public Const UsoCFDI As String = "UsoCFDI"
            Public Const ValidaCtaContable As String = "ValidaCtaContable"
            Public Const CveFlujoPagosClientes As String = "CveFlujoPagosClientes"
            Public Const CveFlujoPagosProv As String = "CveFlujoPagosProv"
            Public Const ValInterna As String = "ValInterna"
            Public Const CveEjecutivo As String = "CveEjecutivo"
            Public Const RegimenFiscalReceptor As String = "RegimenFiscalReceptor"

        End Class

        ''' <summary>
        ''' The values are pinned at 0 and 1, so a stored integer converts back by a plain cast. Any
        ''' other integer casts without error but matches neither member.
        ''' </summary>
        Public Enum eRFCType
            National = 0
            Foreigner = 1
        End Enum

        ''' <summary>
        ''' Id has no initializer, so it is 0 until assigned; 0 therefore also marks a record whose
        ''' Id was never set.
        ''' </summary>
        Public Property Id As Integer
        Public Property Clave As String = String.Empty
        Public Property RFC As String = String.Empty
        Public Property NombreComercial As String = String.Empty
        Public Property RazonSocial As String = String.Empty
        Public Property Calle As String = String.Empty
        Public Property CodigoPostal As String = String.Empty
        Public Property NoExterior As String = String.Empty
        Public Property NoInterior As String = String.Empty
        Public Property Referencia As String = String.Empty
        Public Property Colonia As String = String.Empty
        Public Property Localidad As String = String.Empty
        Public Property Municipio As String = String.Empty
        Public Property Estado As String = String.Empty
        Public Property Pais As String = String.Empty
        Public Property Web As String = String.Empty
        ''' <summary>
        ''' Observaciones has no initializer, so it is Nothing on a new instance, unlike most text
        ''' properties above it. String methods called on it without a null check will throw.
        ''' </summary>
        Public Property Observaciones As String
        Public Property IdEstado As Integer
        ''' <summary>
        ''' FieldName has no EmpresaPadre constant, so name-based pairing leaves this value
        ''' unmapped.
        ''' </summary>
        Public Property EmpresaPadre As Integer
        ''' <summary>
        ''' IsActive defaults to False, so a newly built record reads as inactive until it is set
        ''' explicitly.
        ''' </summary>
        Public Property IsActive As Boolean
        ''' <summary>
        ''' Because National is 0, an RFCType that was never assigned reads as National rather than
        ''' as an unknown value.
        ''' </summary>
        Public Property RFCType As eRFCType
        Public Property CoreBusinessId As Integer
        Public Property ExecutiveId As Integer
        Public Property MarketSegmentId As Integer
        Public Property Email As String = String.Empty
        Public Property StatusId As Integer
        ''' <summary>
        ''' No range is enforced here; zero or negative credit days are stored exactly as given.
        ''' </summary>
        Public Property DiasCredito As Integer
        Public Property Telefono As String = String.Empty
        Public Property Fax As String = String.Empty
        Public Property IdPais As Integer
        Public Property Telefono2 As String = String.Empty
        ''' <summary>
        ''' This property pairs with the key "RefCliente", not with a key named ControlInterno.
        ''' </summary>
        Public Property ControlInterno As String = String.Empty
        Public Property DescDepartamento As String = String.Empty
        Public Property Departamento As String = String.Empty
        Public Property DescCtaContable As String = String.Empty
        Public Property ClaveCliente As String = String.Empty
        Public Property ClaveProveedor As String = String.Empty
        Public Property CveCtaContable As String = String.Empty
        Public Property CveCtaContableExtra As String = String.Empty
        Public Property CveDeptoContableExtra As String = String.Empty
        Public Property cxpFormaPago As String = String.Empty
        Public Property CtaDestSAT As String = String.Empty
        Public Property BancoDestNalSAT As String = String.Empty
        Public Property BancoDestExtranjeroSAT As String = String.Empty
        ''' <summary>
        ''' ResidenciaFiscal, NumRegIdTrib and UsoCFDI have no initializer and start as Nothing, not
        ''' String.Empty. Null-safe checks are needed before use.
        ''' </summary>
        Public Property ResidenciaFiscal As String
        Public Property NumRegIdTrib As String
        Public Property UsoCFDI As String
        ''' <summary>
        ''' Cuenta para tranferencia bancaria que utiliza SMART
        ''' </summary>
        Public Property NumCtaPago As String = String.Empty
        ''' <summary>
        ''' Clave de Agrupador SAT del catálogo de CFDI
        ''' </summary>
        Public Property AgrupadorSAT As String
        ''' <summary>
        ''' Nombre del grupo a quien pertenece el cliente
        ''' </summary>
        Public Property Grupo As String
        ''' <summary>
        ''' Para clientes Se define compara con id de facturas si valida o no las cuentas
        ''' Prov - Se define si ser reclasificado o no (para particularidades)
        ''' </summary>
        Public Property ValidaCtaContable As Integer

        ''' <summary>
        ''' Para clientes se define con que clave de flujo de pagos se clasificará por defecto para este cliente - se asigno el espacio de cxpFormaPago
        ''' Para Prov se elige que clave de Flujo de Pagos se le asignará
        ''' </summary>
        Public Property CveFlujoPagosClientes As String
        ''' <summary>
        ''' CveFlujoPagosProv starts as Nothing, like CveFlujoPagosClientes above it.
        ''' </summary>
        Public Property CveFlujoPagosProv As String
        ''' <summary>
        ''' ValInterna has no initializer and starts as Nothing.
        ''' </summary>
        Public Property ValInterna As String
        Public Property CveEjecutivo As String
        ''' <summary>
        ''' RegimenFiscalReceptor, like the other properties from ResidenciaFiscal onward, is
        ''' Nothing until set.
        ''' </summary>
        Public Property RegimenFiscalReceptor As String

    End Class

End Namespace
