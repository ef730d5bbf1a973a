' Holds one integrator configuration in memory: its key and texts, display flags, the book, view
' and schedule it reads from, process ids for adding, editing and deleting, and child lists of
' pages and subsets. The nested FieldNames class gives the stored field name for each scalar
' property, and Permissions gives the system code and the set of actions that access can be
' granted for. Only RefreshDataTime has logic, clamping its value to a fixed range.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_IntegratorConfig_Info
    #Region "Definicion de propiedades"

    Public Property Id As Integer
    Public Property Key As String
    Public Property Name As String
    Public Property Description As String
    Public Property ShowEmailButton As Boolean
    Public Property SummaryTypeNum As Boolean
    Public Property UseSchedule As Boolean
    Public Property BookName As String
    Public Property ViewKey As String
    Public Property ScheduleKey As String
    Public Property AddProcessId As Integer
    Public Property EditProcessId As Integer
    Public Property DeleteProcessId As Integer
    ''' <summary>
    ''' Not initialized here, so this list and Subsets stay Nothing until a caller assigns them;
    ''' unlike Pages on the page type, which starts as an empty list.
    ''' </summary>
    Public Property Pages As List(Of CLS_IntegratorPage_Info)
    Public Property Subsets As List(Of CLS_IntegratorSubset_Info)
    ''' <summary>
    ''' Backing field for RefreshDataTime; written only through the clamping setter below.
    ''' </summary>
    Private mRefreshDataTime As Integer
    Public Property RefreshDataTime As Integer
        Get
            ' Clamps again on read, so the result always lies in 0 through 1440.
            Return Math.Min(Math.Max(Me.mRefreshDataTime, 0), 1440)
        End Get
        Set(value As Integer)
            ' Clamps into 0..1440: setting 2000 stores 1440, setting -5 stores 0, setting 30
            ' stores 30.
            Me.mRefreshDataTime = Math.Min(Math.Max(value, 0), 1440)
        End Set
    End Property

    #End Region

#Region "Definicion de campos"
    ''' <summary>
    ''' Id maps to "NUM_DOC" rather than "Id"; the two list properties have no entry here.
    ''' </summary>
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Key As String = "Key"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const ShowEmailButton As String = "ShowEmailButton"
        Public Const SummaryTypeNum As String = "SummaryTypeNum"
        Public Const UseSchedule As String = "UseSchedule"
        Public Const BookName As String = "BookName"
        Public Const ViewKey As String = "ViewKey"
        Public Const ScheduleKey As String = "ScheduleKey"
        Public Const AddProcessId As String = "AddProcessId"
        Public Const EditProcessId As String = "EditProcessId"
        Public Const DeleteProcessId As String = "DeleteProcessId"
        Public Const RefreshDataTime As String = "RefreshDataTime"
        End Class

        Public Class Permissions
            Public Const SystemCode As String = "INTEGRADOR"
            Public Const SystemName As String = "INTEGRADOR"

            ''' <summary>
            ''' Each DescriptionAttribute holds the display text for its action; the members take
            ''' the default values 0 through 4 in declaration order.
            ''' </summary>
            Public Enum ePermissions
                <ComponentModel.Description("Agregar")>
                            AGREGAR
                <ComponentModel.Description("Editar")>
                            EDITAR
                <ComponentModel.Description("Borrar")>
                            BORRAR
                <ComponentModel.Description("Solo lectura")>
                            SOLO_LECTURA
                <ComponentModel.Description("Exportar Excel")>
                            EXPORTAR_EXCEL
            End Enum
        End Class

#End Region
End Class
End Namespace
