' Holds one employee's payroll record as plain properties, with no behaviour beyond the start-date
' conversion. The nested FieldName class supplies a text key for each property. Most text
' properties start as empty strings, but several start as Nothing. Callers reading RazonSocial,
' RFCEmpresa, RegistroPatronal, MetodoDePago, AgrupadorSAT or the CLAVE_ keys must allow for null.
Namespace eBook.EntityObjects.DefaultBooks
Public Class CLS_EmployeeInfo

    ''' <summary>
    ''' Each constant's text equals its property's name, except Id, whose key is "num_doc". Matching
    ''' keys to properties by name therefore fails only for Id.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const RFC As String = "RFC"
        Public Const RazonSocial As String = "RazonSocial"
        Public Const Nombre As String = "Nombre"
        Public Const RFCEmpresa As String = "RFCEmpresa"
        Public Const RegistroPatronal As String = "RegistroPatronal"
        Public Const Curp As String = "Curp"
        Public Const NumSeguridadSocial As String = "NumSeguridadSocial"
        Public Const FechaInicioRelLaboral As String = "FechaInicioRelLaboral"
        Public Const Antiguedad As String = "Antiguedad"
        Public Const TipoContrato As String = "TipoContrato"
        Public Const Sindicalizado As String = "Sindicalizado"
        Public Const TipoJornada As String = "TipoJornada"
        Public Const TipoRegimen As String = "TipoRegimen"
        Public Const NumEmpleado As String = "NumEmpleado"
        Public Const Departamento As String = "Departamento"
        Public Const Puesto As String = "Puesto"
        Public Const RiesgoPuesto As String = "RiesgoPuesto"
        Public Const PeriodicidadPago As String = "PeriodicidadPago"
        Public Const MetodoDePago As String = "MetodoDePago"
        Public Const Banco As String = "Banco"
        Public Const CuentaBancaria As String = "CuentaBancaria"
        Public Const SalarioBaseCotApor As String = "SalarioBaseCotApor"
        Public Const SalarioDiarioIntegrado As String = "SalarioDiarioIntegrado"
        Public Const ClaveEntFed As String = "ClaveEntFed"
        Public Const AgrupadorSAT As String = "AgrupadorSAT"
        Public Const EstatusMigracionEspirit As String = "EstatusMigracionEspirit"
        Public Const CLAVE_EMPRESA As String = "CLAVE_EMPRESA"
        Public Const CLAVE_SUCURSAL As String = "CLAVE_SUCURSAL"
        Public Const CLAVE_DEPARTAMENTO As String = "CLAVE_DEPARTAMENTO"
        Public Const CLAVE_PUESTO As String = "CLAVE_PUESTO"
        Public Const CLAVE_CENTROC As String = "CLAVE_CENTROC"
    End Class
    ''' <summary>
    ''' Integer with no initializer, so an unset record reads as 0.
    ''' </summary>
    Public Property Id As Integer
    Public Property RFC As String = String.Empty
    ''' <summary>
    ''' No initializer, so this reads as Nothing until assigned, unlike RFC and Nombre just around
    ''' it.
    ''' </summary>
    Public Property RazonSocial As String
    Public Property Nombre As String = String.Empty
    Public Property RFCEmpresa As String
    Public Property RegistroPatronal As String
    Public Property Curp As String = String.Empty
    Public Property NumSeguridadSocial As String = String.Empty
    ''' <summary>
    ''' Empty text marks a start date that was never set.
    ''' </summary>
    Private _fechaInicioRelLaboral As String = String.Empty
    ''' <summary>
    ''' Stored as text and converted on each access. Before any set it reads as the default
    ''' Date value. CStr and CDate both follow the current
    ''' culture, so the value only round-trips if the culture is the same at set and get.
    ''' </summary>
    Public Property FechaInicioRelLaboral As Date
        Get
            ' Once the setter has run, this branch is not reached again, since CStr of any Date
            ' gives non-empty text.
            If String.IsNullOrEmpty(_fechaInicioRelLaboral) Then Return Nothing
            Return CDate(_fechaInicioRelLaboral)
        End Get
        Set(value As Date)
            ' For a midnight value CStr keeps only the date part, and CDate in the getter restores
            ' midnight, so the date survives the round trip.
            _fechaInicioRelLaboral = CStr(value)
        End Set
    End Property
    Public Property Antiguedad As String = String.Empty
    Public Property TipoContrato As String = String.Empty
    Public Property Sindicalizado As String = String.Empty
    Public Property TipoJornada As String = String.Empty
    Public Property TipoRegimen As String = String.Empty
    Public Property NumEmpleado As String = String.Empty
    Public Property Departamento As String = String.Empty
    Public Property Puesto As String = String.Empty
    Public Property RiesgoPuesto As String = String.Empty
    Public Property PeriodicidadPago As String = String.Empty
    ''' <summary>
    ''' Starts as Nothing, unlike the empty-string defaults of the properties just above it.
    ''' </summary>
    Public Property MetodoDePago As String
    Public Property Banco As String = String.Empty
    Public Property CuentaBancaria As String = String.Empty
    ''' <summary>
    ''' Both salary amounts start at 0, so an unset salary cannot be told apart from a real zero.
    ''' </summary>
    Public Property SalarioBaseCotApor As Decimal = 0
    Public Property SalarioDiarioIntegrado As Decimal = 0
    Public Property ClaveEntFed As String = String.Empty
    Public Property AgrupadorSAT As String
    ''' <summary>
    ''' Defaults to False when never assigned.
    ''' </summary>
    Public Property EstatusMigracionEspirit As Boolean
    ''' <summary>
    ''' These five keys have no initializers and read as Nothing until set.
    ''' </summary>
    Public Property CLAVE_EMPRESA As String
    Public Property CLAVE_SUCURSAL As String
    Public Property CLAVE_DEPARTAMENTO As String
    Public Property CLAVE_PUESTO As String
    Public Property CLAVE_CENTROC As String

End Class
End Namespace
