' Holds the settings for one schedule view. These include its identity, the names of five data
' sources (appointments, appointment statuses, labels, resources and resource statuses), default
' times of day, filter and process ids, flyout HTML and a refresh value. Nested objects hold the
' start/end date rules and the field mappings for each data source. Data-source names are
' normalised to empty text and the refresh value is clamped, so readers never get Nothing or an
' out-of-range number from them. FieldName supplies string keys for each setting. DataResult
' bundles a configuration with the tables and dates loaded for it.
Imports DevExpress.XtraEditors
Imports System.ComponentModel

Namespace eBOOK.EntityObjects.InternalBooks
    ''' <summary>
    ''' The DisplayName attributes give Spanish captions, which property grids and other
    ''' binding-aware controls show in place of the property names.
    ''' </summary>
    Public Class CLS_eSchedulesConfig_Info
        <DisplayName("Id")>
        Public Property Id As Integer
        <DisplayName("Clave")>
        Public Property Code As String
        <DisplayName("Nombre")>
        Public Property Name As String
        <DisplayName("Descripción")>
        Public Property Description As String
        <DisplayName("Fuera de intervalo")>
        Public Property OutOfInterval As Boolean

        ''' <summary>
        ''' The backing field is Nothing until the setter runs, but the getter below still returns
        ''' empty text, so callers never see Nothing.
        ''' </summary>
        Private mAppointmentDataSource As String
        <DisplayName("Origen de datos de catividades")>
        Public Property AppointmentDataSource As String
            Get
                ' Blank and whitespace-only values collapse to empty, e.g. a stored "   " reads
                ' back as "".
                Return If(String.IsNullOrWhiteSpace(Me.mAppointmentDataSource), String.Empty, Me.mAppointmentDataSource)
            End Get
            Set(value As String)
                ' Only non-blank text or String.Empty is ever stored, so a single emptiness check
                ' is enough for callers.
                Me.mAppointmentDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
            End Set
        End Property

        ''' <summary>
        ''' Same normalisation as AppointmentDataSource: Nothing or whitespace becomes String.Empty
        ''' on both read and write.
        ''' </summary>
        Private mAppointmentStatusDataSource As String
        <DisplayName("Origen de datos de estatus")>
        Public Property AppointmentStatusDataSource As String
            Get
                Return If(String.IsNullOrWhiteSpace(Me.mAppointmentStatusDataSource), String.Empty, Me.mAppointmentStatusDataSource)
            End Get
            Set(value As String)
                Me.mAppointmentStatusDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
            End Set
        End Property

        ''' <summary>
        ''' Same normalisation rule as the other data-source names.
        ''' </summary>
        Private mAppointmentLabelDataSource As String
        <DisplayName("Origen de datos de estiquetas")>
        Public Property AppointmentLabelDataSource As String
            Get
                Return If(String.IsNullOrWhiteSpace(Me.mAppointmentLabelDataSource), String.Empty, Me.mAppointmentLabelDataSource)
            End Get
            Set(value As String)
                Me.mAppointmentLabelDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
            End Set
        End Property

        ''' <summary>
        ''' Same normalisation rule as the other data-source names.
        ''' </summary>
        Private mResourceDataSource As String
        <DisplayName("Origen de datos de recursos")>
        Public Property ResourceDataSource As String
            Get
                Return If(String.IsNullOrWhiteSpace(Me.mResourceDataSource), String.Empty, Me.mResourceDataSource)
            End Get
            Set(value As String)
                Me.mResourceDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
            End Set
        End Property

        ''' <summary>
        ''' Same normalisation rule as the other data-source names.
        ''' </summary>
        Private mResourceStatusDataSource As String
        <DisplayName("Origen de datos de estatus de recursos")>
        Public Property ResourceStatusDataSource As String
            Get
                Return If(String.IsNullOrWhiteSpace(Me.mResourceStatusDataSource), String.Empty, Me.mResourceStatusDataSource)
            End Get
            Set(value As String)
                Me.mResourceStatusDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
            End Set
        End Property

        ''' <summary>
        ''' Kept as text; nothing in this class parses or validates the time format.
        ''' </summary>
        <DisplayName("Hora inicial default")>
        Public Property AptStartDateTimeOfDay As String
        <DisplayName("Hora final default")>
        Public Property AptEndDateTimeOfDay As String
        <DisplayName("Filtro de regístros")>
        Public Property AppointmentFilterId As Integer
        <DisplayName("Filtro de recursos")>
        Public Property ResourceFilterId As Integer
        <DisplayName("Flyout")>
        Public Property FlyoutHtmlText As String

        ''' <summary>
        ''' Starts at 0 because Integer fields default to zero, so an unset configuration reports 0.
        ''' </summary>
        Private mRefreshDataTime As Integer
        <DisplayName("Tiempo de ref. de datos")>
        Public Property RefreshDataTime As Integer
            Get
                ' The value is clamped to 0..1440 inclusive on read as well as on write, e.g. -5
                ' reads as 0, 2000 as 1440 and 30 as 30.
                Return Math.Min(Math.Max(Me.mRefreshDataTime, 0), 1440)
            End Get
            Set(value As Integer)
                ' Out-of-range input is clamped rather than rejected, so assignment never throws.
                Me.mRefreshDataTime = Math.Min(Math.Max(value, 0), 1440)
            End Set
        End Property

        <DisplayName("Id Proceso Agregar")>
        Public Property AddProcessId As Integer

        <DisplayName("Id Proceso Editar")>
        Public Property EditProcessId As Integer

        <DisplayName("Id Proceso Eliminar")>
        Public Property DeleteProcessId As Integer


        ''' <summary>
        ''' The nested objects are created with New during construction, so callers can set their
        ''' members directly without a null check.
        ''' </summary>
        Public Property StartDateInfo As New CLS_StartDate_Info
        Public Property EndDateInfo As New CLS_EndDate_Info

        Public Property AppointmentMapping As New CLS_AppointmentMapping_Info
        Public Property AppointmentStatusMapping As New CLS_AppointmentStatusMapping_Info
        Public Property AppointmentLabelMapping As New CLS_AppointmentLabelMapping_Info


        Public Property ResourceMapping As New CLS_ResourceMapping_Info
        Public Property ResourceStatusMapping As New CLS_ResourceStatusMapping_Info
        ''' <summary>
        ''' String keys, one per setting. Most keys equal the property name, but Id uses "NUM_DOC".
        ''' The filter keys are AptFilterId/ResFilterId rather than the property names
        ''' AppointmentFilterId/ResourceFilterId.
        ''' </summary>
        Public Class FieldName
            Public Const Id = "NUM_DOC"
            Public Const Code = "Code"
            Public Const Name = "Name"
            Public Const Description = "Description"
            Public Const OutOfInterval = "OutOfInterval"


            Public Const AptStartDateTimeOfDay = "AptStartDateTimeOfDay"
            Public Const AptEndDateTimeOfDay = "StartDateTimeOfDay"

            Public Const AptFilterId = "AptFilterId"
            Public Const ResFilterId = "ResFilterId"
            Public Const FlyoutHtmlText = "FlyoutHtmlText"

            Public Const RefreshDataTime = "RefreshDataTime"

            Public Const AddProcessId = "AddProcessId"
            Public Const EditProcessId = "EditProcessId"
            Public Const DeleteProcessId = "DeleteProcessId"

            ''' <summary>
            ''' Keys for the start-date rule, all prefixed StartDate; the EndDate group below
            ''' repeats the same eight suffixes.
            ''' </summary>
            Public Const StartDateType = "StartDateType"
            Public Const StartDate = "StartDate"
            Public Const StartDateBookName = "StartDateBookName"
            Public Const StartDateFieldName = "StartDateFieldName"

            Public Const StartDateId = "StartDateId"
            Public Const StartDateIntervalType = "StartDateIntervalType"
            Public Const StartDateIntervalValue = "StartDateIntervalValue"
            Public Const StartDateExclude = "StartDateExclude"

            Public Const EndDateType = "EndDateType"
            Public Const EndDate = "EndDate"
            Public Const EndDateBookName = "EndDateBookName"
            Public Const EndDateFieldName = "EndDateFieldName"
            Public Const EndDateId = "EndDateId"
            Public Const EndDateIntervalType = "EndDateIntervalType"
            Public Const EndDateIntervalValue = "EndDateIntervalValue"
            Public Const EndDateExclude = "EndDateExclude"

            ''' <summary>
            ''' One Apt-prefixed key per property of CLS_AppointmentMapping_Info (AptId for
            ''' AppointmentId), plus AptDataSource for the source name.
            ''' </summary>
            Public Const AptDataSource = "AptDataSource"
            Public Const AptId = "AptId"
            Public Const AptSubject = "AptSubject"
            Public Const AptDescription = "AptDescription"
            Public Const AptEnd = "AptEnd"
            Public Const AptStart = "AptStart"
            Public Const AptAllDay = "AptAllDay"
            Public Const AptLabel = "AptLabel"
            Public Const AptStatus = "AptStatus"
            Public Const AptLocation = "AptLocation"
            Public Const AptResourceId = "AptResourceId"


            ''' <summary>
            ''' The status and label groups each have a DataSource key plus Id, DisplayName and
            ''' Color, matching the three properties of their mapping classes.
            ''' </summary>
            Public Const AptStaDataSource = "AptStaDataSource"
            Public Const AptStaId = "AptStaId"
            Public Const AptStaDisplayName = "AptStaDisplayName"
            Public Const AptStaColor = "AptStaColor"

            Public Const AptLblDataSource = "AptLblDataSource"
            Public Const AptLblId = "AptLblId"
            Public Const AptLblDisplayName = "AptLblDisplayName"
            Public Const AptLblColor = "AptLblColor"

            ''' <summary>
            ''' The Res keys match CLS_ResourceMapping_Info (Id, DisplayName, ParentId, StatusId,
            ''' Image), plus a DataSource key.
            ''' </summary>
            Public Const ResDataSource = "ResDataSource"
            Public Const ResId = "ResId"
            Public Const ResDisplayName = "ResDisplayName"
            Public Const ResParentId = "ResParentId"
            Public Const ResStatusId = "ResStatusId"
            Public Const ResImage = "ResImage"

            ''' <summary>
            ''' The ResSta keys match CLS_ResourceStatusMapping_Info's four properties, plus a
            ''' DataSource key.
            ''' </summary>
            Public Const ResStaDataSource = "ResStaDataSource"
            Public Const ResStaId = "ResStaId"
            Public Const ResStaDisplayName = "ResStaDisplayName"
            Public Const ResStaColor = "ResStaColor"
            Public Const ResStaImage = "ResStaImage"

        End Class

        ''' <summary>
        ''' INTERVAL is set to 0 explicitly, and PARAMETER and BOOKFIELD then take 1 and 2
        ''' implicitly. The Description attributes hold the Spanish captions.
        ''' </summary>
        Public Enum eDateType
            <Description("Intervalo")>
            INTERVAL = 0
            <Description("Solicitar parámetro")>
            PARAMETER
            <Description("Campo de book")>
            BOOKFIELD

        End Enum

        ''' <summary>
        ''' Values run 0 to 5 in declaration order: CURRENT_DATE=0 through YEARS=5.
        ''' </summary>
        Public Enum eIntervalType
            <Description("Fecha actual")>
            CURRENT_DATE = 0
            <Description("Fecha específica")>
            SPECIFIC_DATE
            <Description("Días")>
            DAYS
            <Description("Semanas")>
            WEEKS
            <Description("Meses")>
            MONTHS
            <Description("Años")>
            YEARS
        End Enum

        ''' <summary>
        ''' Records a Type, read back through Value. The mapping classes put it on String properties
        ''' to state the kind of value the mapped field should carry (Date, Boolean, Integer or
        ''' Image), while the property itself only holds a name.
        ''' </summary>
        <AttributeUsage(AttributeTargets.All)>
        Public Class FieldType
            Inherits Attribute
            Private mType As Type
            Public Sub New(Value As Type)
                Me.mType = Value
            End Sub
            ''' <summary>
            ''' Overridable, so a derived attribute can report a different type.
            ''' </summary>
            Public Overridable ReadOnly Property Value As Type
                Get
                    Return Me.mType
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Marks a mapping that must be filled in. Every use in this class passes True, and
        ''' optional properties simply lack the attribute.
        ''' </summary>
        <AttributeUsage(AttributeTargets.All)>
        Public Class Mandatory
            Inherits Attribute

            Private mValue As Boolean

            Sub New(Value As Boolean)
                Me.mValue = Value
            End Sub

            Public Overridable ReadOnly Property Value As Boolean
                Get
                    Return Me.mValue
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Holds the fields that any eDateType choice could need in one object; this class does not
        ''' check them against Type.
        ''' </summary>
        Public Class CLS_StartDate_Info
            Public Property Type As eDateType
            Public Property StartDate As Date
            Public Property BookName As String
            Public Property FieldName As String
            Public Property DocumentNumber As Integer
            Public Property IntervalType As eIntervalType
            Public Property IntervalValue As Integer
            Public Property Exclude As Boolean
        End Class
        ''' <summary>
        ''' Same shape as CLS_StartDate_Info, except the date property is named AptEndDate rather
        ''' than EndDate.
        ''' </summary>
        Public Class CLS_EndDate_Info
            Public Property Type As eDateType
            Public Property AptEndDate As Date
            Public Property BookName As String
            Public Property FieldName As String
            Public Property DocumentNumber As Integer
            Public Property IntervalType As eIntervalType
            Public Property IntervalValue As Integer
            Public Property Exclude As Boolean
        End Class



        ''' <summary>
        ''' Each property holds the name of a source field, not a value. AppointmentId, Subject,
        ''' Start and End are marked Mandatory. Start and End expect dates and AllDay expects a
        ''' Boolean.
        ''' </summary>
        Public Class CLS_AppointmentMapping_Info
            <Mandatory(True)>
            <DisplayName("Id")>
            Public Property AppointmentId As String
            <DisplayName("Asunto")>
            <Mandatory(True)>
            Public Property Subject As String
            <DisplayName("Fecha inicial")>
            <FieldType(GetType(Date))>
            <Mandatory(True)>
            Public Property Start As String
            <Mandatory(True)>
            <DisplayName("Fecha final")>
            <FieldType(GetType(Date))>
            Public Property [End] As String
            <DisplayName("Descripción")>
            Public Property Description As String
            <DisplayName("Todo el día")>
            <FieldType(GetType(Boolean))>
            Public Property AllDay As String
            <DisplayName("Etiqueta")>
            Public Property Label As String
            <DisplayName("Estatus")>
            Public Property Status As String
            <DisplayName("Ubicación")>
            Public Property Location As String
            <DisplayName("Id de recurso")>
            Public Property ResourceId As String

        End Class

        ''' <summary>
        ''' The Id and DisplayName mappings are required, and the Color field is expected to hold an
        ''' Integer.
        ''' </summary>
        Public Class CLS_AppointmentStatusMapping_Info
            <Mandatory(True)>
            <DisplayName("Id")>
            Public Property Id As String
            <Mandatory(True)>
            <DisplayName("Nombre")>
            Public Property DisplayName As String
            <FieldType(GetType(Integer))>
            <DisplayName("Color")>
            Public Property Color As String
        End Class

        ''' <summary>
        ''' Identical in shape and attributes to CLS_AppointmentStatusMapping_Info.
        ''' </summary>
        Public Class CLS_AppointmentLabelMapping_Info
            <Mandatory(True)>
            <DisplayName("Id")>
            Public Property Id As String
            <Mandatory(True)>
            <DisplayName("Nombre")>
            Public Property DisplayName As String
            <FieldType(GetType(Integer))>
            <DisplayName("Color")>
            Public Property Color As String
        End Class

        ''' <summary>
        ''' Only Id and DisplayName are Mandatory. ParentId, StatusId and Image may be left
        ''' unmapped, and Image expects an Image value.
        ''' </summary>
        Public Class CLS_ResourceMapping_Info
            <DisplayName("Id")>
            <Mandatory(True)>
            Public Property Id As String
            <DisplayName("Nombre")>
            <Mandatory(True)>
            Public Property DisplayName As String
            <DisplayName("Id padre")>
            Public Property ParentId As String
            <DisplayName("Id estatus")>
            Public Property StatusId As String
            <DisplayName("Imagen")>
            <FieldType(GetType(Image))>
            Public Property Image As String
        End Class

        ''' <summary>
        ''' Id and DisplayName are required, Color expects an Integer and Image expects an Image.
        ''' </summary>
        Public Class CLS_ResourceStatusMapping_Info
            <Mandatory(True)>
            <DisplayName("Id")>
            Public Property Id As String
            <DisplayName("Nombre")>
            <Mandatory(True)>
            Public Property DisplayName As String
            <DisplayName("Color")>
            <FieldType(GetType(Integer))>
            Public Property Color As String
            <DisplayName("Imagen")>
            <FieldType(GetType(Image))>
            Public Property Image As String
        End Class

        ''' <summary>
        ''' Pairs a configuration with one DataTable for each of its five data sources. It also
        ''' carries two pairs of dates (StartDate/EndDate and LimitStartDate/LimitEndDate) and a
        ''' layout XML string.
        ''' </summary>
        Public Class DataResult
            Public Property SchedulesConfigInfo As CLS_eSchedulesConfig_Info
            Public Property TableAppointments As DataTable
            Public Property TableAppointmentStatuses As DataTable
            Public Property TableAppointmentLabels As DataTable
            Public Property TableResources As DataTable
            Public Property TableResourceStatuses As DataTable
            Public Property StartDate As Date
            Public Property EndDate As Date
            Public Property LimitStartDate As Date
            Public Property LimitEndDate As Date
            Public Property ScheduleLayoutXml As String
        End Class


        ''' <summary>
        ''' The values are given explicitly as 0, 1 and 2, and NONE is the zero default of an unset
        ''' field.
        ''' </summary>
        Public Enum eFilterSection
            NONE = 0
            APPOINTMENT = 1
            RESOURCE = 2
        End Enum

    End Class
End Namespace
