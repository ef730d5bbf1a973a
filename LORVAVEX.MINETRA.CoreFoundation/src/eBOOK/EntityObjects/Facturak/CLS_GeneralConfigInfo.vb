' Holds the general settings for generating, importing, validating and sending electronic
' invoices, each with a default that is applied whenever an instance is constructed. Several
' settings are typed by the nested enums, while a few others are stored as plain Integer even
' though a matching enum exists. The nested FieldName class pairs each property with a string key.
' Most keys match the property name exactly, but Id, MostrarFhaGenerarCFD and ModoAgenciasAuto use
' different keys, so property names and keys cannot be treated as interchangeable. No member of
' this class reads or writes those keys itself.
Imports LORVAVEX.EVRERA
Namespace eBOOK.EntityObjects.Facturak
Public Class CLS_GeneralConfigInfo

    ''' <summary>
    ''' Has no initializer, so a new instance starts at 0. The same holds for the other Integer id
    ''' properties below that have no initializer.
    ''' </summary>
    Public Property Id As Integer
    ''' <summary>
    ''' The default is the first eCFDVersion member, whose numeric value is 0, not the newest
    ''' version in the enum.
    ''' </summary>
    Public Property CFDVersion As eCFDVersion = eCFDVersion.Version_2_CFD_2010
    Public Property FechaContabilizacion As Boolean
    Public Property MostrarFhaGenerarCFD As Boolean = False
    Public Property ModoAgenciasAuto As Boolean = False
    Public Property PSECFDI As ePSECFDI = ePSECFDI.Edicom
    Public Property UserName As String = "YOUR_USERNAME"
    Public Property Password As String = "YOUR_PASSWORD"
    Public Property CFDIEnProduccion As Boolean = False
    ''' <summary>
    ''' Environment.CurrentDirectory is read when each instance is constructed. The default
    ''' therefore depends on the process working directory at that moment, not on where the
    ''' executable lives.
    ''' </summary>
    Public Property ImportedDirectory As String = IO.Path.Combine(Environment.CurrentDirectory, "Import")
    Public Property OldDaysAllowedForImport As Integer = 30
    Public Property AllowImportUnauthorized As Boolean = False
    Public Property ImportCFDIdentity As Boolean = False
    Public Property SendCFDIToMinetra As Boolean = True
    ''' <summary>
    ''' Declared as Integer rather than eImportProcessPrefacturas. The default 0 corresponds to
    ''' eImportProcessPrefacturas.Ninguno, and any integer can be assigned here, including one with
    ''' no matching member.
    ''' </summary>
    Public Property ImportProcessPrefacturas As Integer = 0
    ''' <summary>
    ''' Computed the same way as ImportedDirectory, so by default both properties point to the same
    ''' Import folder.
    ''' </summary>
    Public Property ImportInputDirectory As String = IO.Path.Combine(Environment.CurrentDirectory, "Import")
    Public Property ValidateforWebService As Boolean = True
    Public Property ValidateXMLforWebService As Boolean = True
    Public Property CxCContabilizaAutomatica As Boolean = False
    Public Property NoDecimalesCFD As Integer = 2
    Public Property HideExchangeRateXML As Boolean = False
    ''' <summary>
    ''' Initializers run once per instance, so Funciones.Codifica_ is called for this property and
    ''' for each Konesh_ property every time an instance is created.
    ''' </summary>
    Public Property IdIntegrador As String = Funciones.Codifica_("minetra")
    Public Property RegimenFiscal As String = String.Empty
    Public Property Konesh_cuenta As String = Funciones.Codifica_("poseidon")
    Public Property Konesh_token As String = Funciones.Codifica_("poseidon")
    Public Property Konesh_usuario As String = Funciones.Codifica_("poseidon")
    Public Property Konesh_password As String = Funciones.Codifica_("poseidon")
    Public Property IdVistaFacturasFijas As Integer
    Public Property IdGuardataProject As Integer
    Public Property IsDigitalizadorFacturak As Boolean = False
    Public Property IsDigitalizadorValidaNET As Boolean = False       'GUARDATA UPTIME
    Public Property IsAutomaticSending2Guardata As Boolean = False  'GUARDATA UPTIME
    ''' <summary>
    ''' Integer rather than eImportProcessSortBy, with no initializer. It starts at 0, which is the
    ''' RFC member of that enum.
    ''' </summary>
    Public Property ImportProcessSortBy As Integer
    Public Property SavePDFInDB As Boolean = False
    Public Property FieldsOperation As String = String.Empty
    Public Property IsPDFRequired As Boolean = False
    Public Property FormatOutputName As String = String.Empty
    ''' <summary>
    ''' Boolean without an initializer, so it starts as False, the same as the explicit False
    ''' defaults elsewhere in this class.
    ''' </summary>
    Public Property IsAutoSendAcuse As Boolean
    Public Property SeEnviaAlGenerar As Boolean = False
    Public Property SeImprimeAlGenerar As Boolean = False
    Public Property IdProjectHistorial As Integer
    Public Property CierreDiarioActivo As Boolean
    Public Property ConservaNombreOriginal As Boolean = False
    Public Property SeEnviaCC As Boolean = False
    Public Property ValInterna As String = String.Empty
    Public Property ValidarSoloEnSAT As Boolean = True
    Public Property IdSINFProject As Integer
    Public Property CuentaPagoDefault As String = String.Empty
    Public Property ValListas As String = String.Empty
    Public Property FeedBackProcess As eFeedBackProcessValNet = eFeedBackProcessValNet.None
    Public Property SerieNCAnticipo As String = String.Empty
    Public Property AppendTaxAlways As Boolean = True
    Public Property GenericPDF As Boolean = False
    ''' <summary>
    ''' An enum member assigned to an Integer property widens to its value, so the default here is
    ''' 0.
    ''' </summary>
    Public Property idCxCProcesoDeContabilizacion As Integer = eCxC_IdProcesoDeContabilizacion.CxC_FacturakStandard
    Public Property SeriePAGDefault As String = "Facturak. Pagos a Proveedores, Automático"
    Public Property TipoPagoClientes As eTipoClientePago = eTipoClientePago.DefaultC
    Public Property CorreosPago As String = String.Empty
    ''' <summary>
    ''' Has no initializer, so it starts at the first ePSECFDI member (Edicom, value 0). That
    ''' matches the explicit default of PSECFDI.
    ''' </summary>
    Public Property PSECFDIconsultas As ePSECFDI
    Public Property CuentasPropinas As String = String.Empty
    Public Property SendingGuardataOC As Boolean = False

    ''' <summary>
    ''' No member is given an explicit value, so each member's value is its position, from 0 for
    ''' Version_2_CFD_2010 to 5 for Version_4_0_CFDI_PAC_2022. Inserting or reordering members would
    ''' shift the value of every later member.
    ''' </summary>
    Public Enum eCFDVersion
        Version_2_CFD_2010
        Version_3_CFDI_PAC
        Version_2_2_CFD_2012
        Version_3_2_CFDI_PAC_2012
        Version_3_3_CFDI_PAC_2017
        Version_4_0_CFDI_PAC_2022
    End Enum

    ''' <summary>
    ''' Values are fixed explicitly, so these numbers stay the same if members are reordered.
    ''' </summary>
    Public Enum eCxC_IdProcesoDeContabilizacion
        CxC_FacturakStandard = 0
        CxC_AsientoCoparmex = 1
        CxC_AsientoSordoMadaleno = 2
    End Enum

    Public Enum eTipoClientePago
        DefaultC = 0 'LORVAVEX Standard
        OASIS = 1 'Clientes de Oasis Hoteleros
        HoteleroGenerico = 2
    End Enum

    Public Enum eFeedBackProcessValNet
        None = 0
        ValidaNet_To_MsDynamicsGP = 1
    End Enum

    ''' <summary>
    ''' Values are implicit positions from 0 (Edicom) to 7 (InvoiceOne). Adding a member in the
    ''' middle would change the meaning of any stored integer for the members after it.
    ''' </summary>
    Public Enum ePSECFDI
        Edicom
        Konesh
        Ecodex
        SolucionFactible
        ComercioDigital
        FacturaInteligente
        FactureHoy
        InvoiceOne
    End Enum

    ''' <summary>
    ''' Members carry explicit values 0 to 4 and line up with the Integer held in
    ''' ImportProcessPrefacturas.
    ''' </summary>
    Public Enum eImportProcessPrefacturas
        Ninguno = 0 'Se puede usar para desactivarlo
        Excel = 1
        Hampton_OnQ = 2
        Micros_POS = 3
        Navision_XML = 4
    End Enum

    ''' <summary>
    ''' Implicit values from 0 (RFC) to 3 (Año). They line up with the Integer held in
    ''' ImportProcessSortBy.
    ''' </summary>
    Public Enum eImportProcessSortBy
        RFC
        RazonSocial
        AñoMes
        Año
    End Enum

    ''' <summary>
    ''' String constants named after the properties of the outer class. Every value matches its
    ''' property name except num_doc for Id, FhaGenerarCFD for MostrarFhaGenerarCFD and AgenciasAuto
    ''' for ModoAgenciasAuto.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const CFDVersion As String = "CFDVersion"
        Public Const MostrarFhaGenerarCFD As String = "FhaGenerarCFD"
        Public Const FechaContabilizacion As String = "FechaContabilizacion"
        Public Const ModoAgenciasAuto As String = "AgenciasAuto"
        Public Const PSECFDI As String = "PSECFDI"
        Public Const CFDIEnProduccion As String = "CFDIEnProduccion"
        Public Const UserName As String = "UserName"
        Public Const Password As String = "Password"
        Public Const ImportedDirectory As String = "ImportedDirectory"
        Public Const OldDaysAllowedForImport As String = "OldDaysAllowedForImport"
        Public Const AllowImportUnauthorized As String = "AllowImportUnauthorized"
        Public Const ImportCFDIdentity As String = "ImportCFDIdentity"
        Public Const SendCFDIToMinetra As String = "SendCFDIToMinetra"
        Public Const ImportProcessPrefacturas As String = "ImportProcessPrefacturas"
        Public Const ImportInputDirectory As String = "ImportInputDirectory"
        Public Const ValidateforWebService As String = "ValidateforWebService"
        Public Const NoDecimalesCFD As String = "NoDecimalesCFD"
        Public Const IdIntegrador As String = "IdIntegrador"
        Public Const ValidateXMLforWebService As String = "ValidateXMLforWebService"
        Public Const CxCContabilizaAutomatica As String = "CxCContabilizaAutomatica"
        Public Const HideExchangeRateXML As String = "HideExchangeRateXML"
        Public Const RegimenFiscal As String = "RegimenFiscal"
        Public Const Konesh_cuenta As String = "Konesh_cuenta"
        Public Const Konesh_token As String = "Konesh_token"
        Public Const Konesh_usuario As String = "Konesh_usuario"
        Public Const Konesh_password As String = "Konesh_password"
        Public Const IdVistaFacturasFijas As String = "IdVistaFacturasFijas"
        Public Const IdGuardataProject As String = "IdGuardataProject"
        Public Const IsDigitalizadorFacturak As String = "IsDigitalizadorFacturak"
        Public Const IsDigitalizadorValidaNET As String = "IsDigitalizadorValidaNET"
        Public Const IsAutomaticSending2Guardata As String = "IsAutomaticSending2Guardata"
        Public Const ImportProcessSortBy As String = "ImportProcessSortBy"
        Public Const SavePDFInDB As String = "SavePDFInDB"
        Public Const FieldsOperation As String = "FieldsOperation"
        Public Const IsPDFRequired As String = "IsPDFRequired"
        Public Const FormatOutputName As String = "FormatOutputName"
        Public Const IsAutoSendAcuse As String = "IsAutoSendAcuse"
        Public Const SeEnviaAlGenerar As String = "SeEnviaAlGenerar"
        Public Const SeImprimeAlGenerar As String = "SeImprimeAlGenerar"
        Public Const IdProjectHistorial As String = "IdProjectHistorial"
        Public Const CierreDiarioActivo As String = "CierreDiarioActivo"
        Public Const ConservaNombreOriginal As String = "ConservaNombreOriginal"
        Public Const SeEnviaCC As String = "SeEnviaCC"
        Public Const ValInterna As String = "ValInterna"
        Public Const ValidarSoloEnSAT As String = "ValidarSoloEnSAT"
        Public Const IdSINFProject As String = "IdSINFProject"
        Public Const CuentaPagoDefault As String = "CuentaPagoDefault"
        Public Const ValListas As String = "ValListas"
        ''' <summary>
        ''' The constant is spelled feedBackprocess while the property is FeedBackProcess. Visual
        ''' Basic identifiers ignore case, so both resolve by name, and the key string itself keeps
        ''' the property's spelling.
        ''' </summary>
        Public Const feedBackprocess As String = "FeedBackProcess"
        Public Const SerieNCAnticipo As String = "SerieNCAnticipo"
        Public Const AppendTaxAlways As String = "AppendTaxAlways"
        Public Const GenericPDF As String = "GenericPDF"
        ''' <summary>
        ''' The key keeps the lowercase leading "id" of its property, unlike the other Id keys in
        ''' this class.
        ''' </summary>
        Public Const idCxCProcesoDeContabilizacion As String = "idCxCProcesoDeContabilizacion"
        Public Const SeriePAGDefault As String = "SeriePAGDefault"
        Public Const TipoPagoClientes As String = "TipoPagoClientes"
        Public Const CorreosPago As String = "CorreosPago"
        Public Const PSECFDIconsultas As String = "PSECFDIconsultas"
        Public Const CuentasPropinas As String = "CuentasPropinas"
        Public Const SendingGuardataOC As String = "SendingGuardataOC"
    End Class

End Class

End Namespace
