Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.EVRERA

Namespace eBook.EntityObjects.InternalBooks
    ''' <summary>
    ''' One calendar appointment. Several members take their defaults when the object is built.
    ''' AssignedUser and Supervisor take the current login, ModificationDate takes the current time,
    ''' and StartDate takes the start of the current day. For example, an object built at 14:30 gets
    ''' that day at 00:00. The start time itself is carried separately in StartHour and StartMinute,
    ''' both 0 by default, and nothing here checks that they stay within 0 to 23 and 0 to 59. Date
    ''' members without an initializer, such as CreationDate, ReprogDate, EndDate and
    ''' CancelationDate, stay at DateTime.MinValue until set. HighPriority is a String that defaults
    ''' to "Baja", not a Boolean, despite its name. Supervisor2, AsignadoPor, Meta, Enterado,
    ''' Resultado and ScheduleConfigCode have no initializer, so they are Nothing until assigned,
    ''' unlike the other strings, which start as String.Empty.
    ''' </summary>
    Public Class CLS_ScheduleAppointmentInfo

        ''' <summary>
        ''' The body is empty, but the property initializers still run for every instance.
        ''' AssignedUser and Supervisor read [GLOBAL].gUsuario.Login at that moment, so creating an
        ''' appointment depends on that global being ready. Each instance keeps the login it read at
        ''' creation, even if the current user changes afterwards.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Status que puede tener una cita
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum eStatus
            ''' <summary>
            ''' Nuevo evento
            ''' </summary>
            ''' <remarks></remarks>
            [New] = 0

            ''' <summary>
            ''' Evento programado
            ''' </summary>
            ''' <remarks></remarks>
            Programmed = 1

            ''' <summary>
            ''' Evento iniciando
            ''' </summary>
            ''' <remarks></remarks>
            InCurse = 2

            ''' <summary>
            ''' Evento terminado
            ''' </summary>
            ''' <remarks></remarks>
            Finished = 3

            ''' <summary>
            ''' Evento cancelado
            ''' </summary>
            ''' <remarks></remarks>
            Cancelled = 4

        End Enum

        ''' <summary>
        ''' Id de la entidad 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Id() As Long
            Get
                ' Id is backed by the protected field m_Id, so a derived class can change the
                ' value without passing through this setter. It is a Long here, while the other
                ' records in this namespace use Integer ids.
                Return m_Id
            End Get
            Set(ByVal Value As Long)
                ' No check is made, so zero and negative values are accepted as they are.
                m_Id = Value
            End Set
        End Property

        ''' <summary>
        ''' Fecha de creación del evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CreationDate() As DateTime

        ''' <summary>
        ''' Nombre del tipo de actividad a la que pertenece el evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ActivityTypeName() As String = String.Empty

        ''' <summary>
        ''' Comentario del usuario acerca de la actividad
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Comment() As String = String.Empty

        ''' <summary>
        ''' Nombre del usuario asignado a la actividad
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AssignedUser() As String = [GLOBAL].gUsuario.Login

        ''' <summary>
        ''' Nombre del supervisor de la actividad
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Supervisor() As String = [GLOBAL].gUsuario.Login


        ''' <summary>
        ''' Cadena de ayuda 1
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Help1() As String = String.Empty

        ''' <summary>
        ''' Id de ayuda 1
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property HelpId1() As Integer

        ''' <summary>
        ''' Cadena de ayuda 2
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Help2() As String = String.Empty

        ''' <summary>
        ''' Id de ayuda 2
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property HelpId2() As Integer

        ''' <summary>
        ''' Cadena de ayuda 3
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Help3() As String = String.Empty

        ''' <summary>
        ''' Id de ayuda 3
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property HelpId3() As Integer

        ''' <summary>
        ''' Nombre del subtipo de actividad
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property SubActivityTypeName() As String = String.Empty

        ''' <summary>
        ''' Indica si la actividad es de alta prioridad
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property HighPriority() As String = "Baja"

        ''' <summary>
        ''' Fecha de modificación
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ModificationDate() As DateTime = Now

        ''' <summary>
        ''' Fecha de inicio
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property StartDate() As DateTime = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)

        ''' <summary>
        ''' Fecha de reprogramación
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ReprogDate() As DateTime

        ''' <summary>
        ''' Fecha estimada
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property EstimatedDate() As DateTime

        ''' <summary>
        ''' Fecha original
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property OriginalDate() As DateTime

        ''' <summary>
        ''' Fecha de terminación
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property EndDate() As DateTime

        ''' <summary>
        ''' Fecha de cancelación
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CancelationDate() As DateTime

        ''' <summary>
        ''' Hora en la que inicia el evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property StartHour() As Integer

        ''' <summary>
        ''' Minutos en los que inicia el evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property StartMinute() As Integer

        ''' <summary>
        ''' Status de la cita
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property StatusId() As eStatus

        ''' <summary>
        ''' Código para indentificar a la configuración de horario
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ScheduleConfigCode() As String

        ''' <summary>
        ''' Indica si se envia correo o no
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Notify() As Boolean

        ''' <summary>
        ''' Resultado del evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Resultado() As String

        ''' <summary>
        ''' Supervisor 2 del evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Supervisor2() As String


        ''' <summary>
        ''' Usuario que asignó el evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AsignadoPor() As String

        ''' <summary>
        ''' meta del evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Meta() As String

        ''' <summary>
        ''' Enterado del evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Enterado() As String


        ''' <summary>
        ''' Valor que indica si la cita se realiza por todo el dia
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AllDay As Boolean = False

        ''' <summary>
        ''' Localización del evento
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Location As String = String.Empty

        ''' <summary>
        ''' Porcentaje completo
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property PercentComplete As Integer = 0


        ''' <summary>
        ''' Información para recordatorio
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ReminderInfo As String = String.Empty

        ''' <summary>
        ''' Integer mapped to the "Type" column. It defaults to 0 and accepts any value, because
        ''' this class does not link it to eStatus or to the activity type records.
        ''' </summary>
        Public Property Type As Integer = 0

        ''' <summary>
        ''' Column names for the properties. Several differ from their property names. StartMinute
        ''' is mapped by a constant named StartMinutes, so code that builds constant names from
        ''' property names misses it. Resultado maps to the column "NoUsado1", and StatusId maps to
        ''' "Estatus". The members of eStatus carry explicit values from 0 to 4, so renumbering them
        ''' changes what any stored status number maps to.
        ''' </summary>
        Public Class FieldName

            ''' <summary>
            ''' Nombre de la columna para la propiedad ID en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Id As String = "num_doc"

            ''' <summary>
            ''' Nombre de la columna para la propiedad CreationDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const CreationDate As String = "fha_alta"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ActivityTypeName en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ActivityTypeName As String = "TipoActividad"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Comment en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Comment As String = "Comentario"

            ''' <summary>
            ''' Nombre de la columna para la propiedad AssignedUser en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const AssignedUser As String = "UsuarioAsignado"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Supervisor en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Supervisor As String = "Supervisor"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Help1 en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Help1 As String = "Ayuda1"

            ''' <summary>
            ''' Nombre de la columna para la propiedad HelpId1 en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const HelpId1 As String = "IdHelp1"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Help2 en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Help2 As String = "Ayuda2"

            ''' <summary>
            ''' Nombre de la columna para la propiedad HelpId2 en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const HelpId2 As String = "IdHelp2"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Help3 en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Help3 As String = "Ayuda3"

            ''' <summary>
            ''' Nombre de la columna para la propiedad HelpId3 en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const HelpId3 As String = "IdHelp3"

            ''' <summary>
            ''' Nombre de la columna para la propiedad SubActivityTypeName en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const SubActivityTypeName As String = "SubTipoAct"

            ''' <summary>
            ''' Nombre de la columna para la propiedad HighPriority en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const HighPriority As String = "AltaPrioridad"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ModificationDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ModificationDate As String = "FechaCambio"

            ''' <summary>
            ''' Nombre de la columna para la propiedad StartDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const StartDate As String = "FechaInicio"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ReprogDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ReprogDate As String = "FechaReprog"

            ''' <summary>
            ''' Nombre de la columna para la propiedad EstimatedDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const EstimatedDate As String = "FechaEstimada"

            ''' <summary>
            ''' Nombre de la columna para la propiedad OriginalDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const OriginalDate As String = "FechaOriginal"

            ''' <summary>
            ''' Nombre de la columna para la propiedad EndDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const EndDate As String = "FechaTerminacion"

            ''' <summary>
            ''' Nombre de la columna para la propiedad CancelationDate en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const CancelationDate As String = "FechaCancelacion"

            ''' <summary>
            ''' Nombre de la columna para la propiedad StartHour en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const StartHour As String = "HoraInicio"

            ''' <summary>
            ''' Nombre de la columna para la propiedad StartMinutes en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const StartMinutes As String = "MinutosInicio"

            ''' <summary>
            ''' Nombre de la columna para la propiedad StatusId en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const StatusId As String = "Estatus"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ScheduleConfigCode en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ScheduleConfigCode As String = "ScheduleConfigCode"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Notify en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Notify As String = "Notify"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Resultado en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Resultado As String = "NoUsado1"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Supervisor2 en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Supervisor2 As String = "Supervisor2"

            ''' <summary>
            ''' Nombre de la columna para la propiedad AsignadoPor en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const AsignadoPor As String = "AsignadoPor"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Meta en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Meta As String = "Meta"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Enterado en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Enterado As String = "Enterado"

            ''' <summary>
            ''' Nombre de la columna para la propiedad AllDay en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const AllDay As String = "AllDay"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Location en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Location As String = "Location"

            ''' <summary>
            ''' Nombre de la columna para la propiedad PercentComplete en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const PercentComplete As String = "PercentComplete"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ReminderInfo en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ReminderInfo As String = "ReminderInfo"


            ''' <summary>
            ''' Nombre de la columna para la propiedad Type en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Type As String = "Type"

        End Class

        ''' <summary>
        ''' The only storage for Id. It is protected, not private, so derived classes can read and
        ''' assign it directly.
        ''' </summary>
        Protected m_Id As Long

    End Class
End Namespace
