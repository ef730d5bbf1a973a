''' <summary>
''' Estado compartido del sistema: la configuración cargada, el usuario en sesión y los formatos de
''' las cadenas de conexión que arma CLS_Config99.
''' </summary>
Public Module [GLOBAL]

    ''' <summary>
    ''' {0} servidor, {1} usuario, {2} contraseña, {3} base de datos.
    ''' </summary>
    Public Const PLAINTEXT_CONNECTION_STRING As String = "Server={0};User ID={1};Password={2};Database={3}"

    ''' <summary>
    ''' {0} base de datos, {1} servidor; autenticación integrada.
    ''' </summary>
    Public Const TRUSTED_PLAINTEXT_CONNECTION_STRING As String = "Database={0};Server={1};Integrated Security=SSPI"

    ''' <summary>
    ''' Qué toma del paquete de un contrato su servicio (ServicioInicio): la fecha y hora de inicio, la de fin,
    ''' o los días del evento como número de unidades.
    ''' </summary>
    Public Const OBTENER_FECHAHORA As Integer = 1
    Public Const OBTENER_FINVALOR As Integer = 2
    Public Const OBTENER_INICIODIA As Integer = 3

    Public CONFIG As BusinessLayer.CLS_Config99

    Public gUsuario As Classes.CLS_ELEMENTO

    Public LoadFromDbMinetra As Boolean

    ''' <summary>
    ''' La configuración corporativa: de dónde se leen, con LoadFromDbMinetra, el correo y el proxy
    ''' (Welravia DataLayer.CLS_CONFIG99.GetConfigDbMinetra).
    ''' </summary>
    Public CONFIG_CORP As BusinessLayer.CLS_ConfigCorp

    Public SateliteProductName As String

End Module
