Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' Holds one agenda configuration. On a new instance, Code, Name, Description and ViewName
    ''' start as empty strings, while the three Help2 filter strings and EsAvanzada start as
    ''' Nothing. All Integer ids start at 0 and all flags start at False.
    ''' </summary>
    Public Class CLS_ScheduleConfigInfo

#Region "Propiedades"

        ''' <summary>
        ''' Each constant except Id has the same name and value as the property it matches, so the
        ''' two lists change together.
        ''' </summary>
        Public Class DatabaseFieldName

            ''' <summary>
            ''' The Id property is stored in the field NUM_DOC. It is the only constant here whose
            ''' value differs from its member name, so renaming the property does not change the
            ''' field.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Code As String = "Code"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
            Public Const BookId As String = "BookId"
            Public Const Help1Id As String = "Help1Id"
            Public Const Help2Id As String = "Help2Id"
            Public Const Help3Id As String = "Help3Id"
            Public Const IsPublic As String = "IsPublic"
            Public Const ViewName As String = "ViewName"
            Public Const SeguimientoAlTerminar As String = "SeguimientoAlTerminar"
            Public Const Notificar As String = "Notificar"
            ''' <summary>
            ''' The three Help2 filter fields hold a field name, a value and a whole filter string
            ''' for what is painted on the calendar. Unlike Code or Name, their properties default
            ''' to Nothing.
            ''' </summary>
            Public Const CampoFiltroHelp2 As String = "CampoFiltroHelp2"
            Public Const ValorFiltroHelp2 As String = "ValorFiltroHelp2"
            Public Const FiltroCadenaHelp2 As String = "FiltroCadenaHelp2"
            ''' <summary>
            ''' Report and mail template fields come in numbered sets of three, each matching the
            ''' property with the same number.
            ''' </summary>
            Public Const ReportId1 As String = "ReportId1"
            Public Const ReportId2 As String = "ReportId2"
            Public Const ReportId3 As String = "ReportId3"
            Public Const MailTemplateId1 As String = "MailTemplateId1"
            Public Const MailTemplateId2 As String = "MailTemplateId2"
            Public Const MailTemplateId3 As String = "MailTemplateId3"
            Public Const EsAvanzada As String = "EsAvanzada"

        End Class

        ''' <summary>
        ''' Indica el id de la configuracion de la agenda.
        ''' </summary>
        ''' <value>[integer] Id de la configuracion</value>
        <System.ComponentModel.DisplayName("Id"), _
         System.ComponentModel.Bindable(False), _
         System.ComponentModel.Description("Indica el id de la configuracion de la agenda."), _
         System.ComponentModel.Category("Datos"), _
         System.ComponentModel.Browsable(True), _
         System.ComponentModel.ReadOnly(False), _
         System.ComponentModel.DesignOnly(False)> _
        Public Property Id As Integer

        ''' <summary>
        ''' Codigo de la configuracion de la agenda
        ''' </summary>
        ''' <value>[string] Codigo de la configuracion de la agenda</value>
        Public Property Code As String = String.Empty

        ''' <summary>
        ''' Nombre de la configuracion
        ''' </summary>
        ''' <value>[string] Nombre de la configuracion</value>
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Descripcion de la configuracion
        ''' </summary>
        ''' <value>[string] Descripcion de la configuracion</value>
        Public Property Description As String = String.Empty

        ''' <summary>
        ''' Identificador del libro al que pertenece la configuracion
        ''' </summary>
        ''' <value>[integer] Identificador del libro al que pertenece la configuracion</value>
        Public Property BookId As Integer

        ''' <summary>
        ''' Identificador de la tabla relacionada
        ''' </summary>
        ''' <value>[integer] Identificador de la tabla relacionada.</value>
        Public Property Help1Id As Integer

        ''' <summary>
        ''' Identificador del estado.
        ''' </summary>
        ''' <value>[integer] Identificador del estado</value>
        Public Property Help2Id As Integer

        ''' <summary>
        ''' Identificador del tipo de evento.
        ''' </summary>
        ''' <value>[integer] Identificador del tipo de evento.</value>
        Public Property Help3Id As Integer

        ''' <summary>
        ''' Indica si es publica o privada.
        ''' </summary>
        ''' <value>[boolean] Indica si es publica</value>
        Public Property IsPublic As Boolean

        ''' <summary>
        ''' Establece el nombre de la vista que se usara para esta configuracion.
        ''' </summary>
        ''' <value>[string] Nombre de la vista.</value>
        Public Property ViewName As String = String.Empty

        ''' <summary>
        ''' hace seguimiento de tareas luego hay que crear tareas cuando termina el evento
        ''' </summary>
        ''' <value>[boolean] si o no</value>
        Public Property SeguimientoAlTerminar As Boolean

        ''' <summary>
        ''' Campo en el que el puede ser una banderita para pintar en el calendario
        ''' </summary>
        ''' <value>[boolean] Si o no</value>
        Public Property Notificar As Boolean

        ''' <summary>
        ''' Campo que contiene el nombre del campo (help2) por el que va a ser filtrado lo que se va a pintar en el calendario
        ''' </summary>
        ''' <value>[string]Nombre del campo a filtrar</value>
        Public Property CampoFiltroHelp2 As String

        ''' <summary>
        ''' Campo que contiene el nombre del valor que debe contener el campo (Help2) para pintar la fila.
        ''' </summary>
        ''' <value>[string] Valor del filtro</value>
        Public Property ValorFiltroHelp2 As String

        ''' <summary>
        ''' Campo que contiene la cadena que filtra los registros para pintar en el calendario.
        ''' </summary>
        ''' <value>[string] Cadena del filtro</value>
        Public Property FiltroCadenaHelp2 As String

        ''' <summary>
        ''' Identificador del reporte 1
        ''' </summary>
        ''' <value>[integer] Identificador del reporte 1</value>
        Public Property ReportId1 As Integer

        ''' <summary>
        ''' Identificador del reporte 2
        ''' </summary>
        ''' <value>[integer] Identificador del reporte 2</value>
        Public Property ReportId2 As Integer

        ''' <summary>
        ''' Identificador del reporte 3
        ''' </summary>
        ''' <value>[integer] Identificador del reporte 3</value>
        Public Property ReportId3 As Integer


        ''' <summary>
        ''' Identificador de la plantilla de mail para enviar notificaciones
        ''' </summary>
        ''' <value>[integer] identificador de la plantilla de mail para enviar notificaciones</value>
        Public Property MailTemplateId1 As Integer

        ''' <summary>
        ''' Identificador de la plantilla de mail para enviar alertas
        ''' </summary>
        ''' <value>Identificador de la plantilla de mail para enviar alertas</value>
        Public Property MailTemplateId2 As Integer

        ''' <summary>
        ''' Identificador de la plantilla de mail para enviar e-mails
        ''' </summary>
        ''' <value>Identificador de la plantilla de mail para enviar e-mails</value>
        Public Property MailTemplateId3 As Integer

        '''<summary>
        ''' Nos indica si es avanzada o no, ya que cuando se llama al procedimiento del calendario se pregunta si es avanzada o no.
        ''' </summary>
        ''' <value>TRUE: Es avanzada, FALSE: No lo es </value>
        Public Property EsAvanzada As String

#End Region

#Region "Metodos"

        ''' <summary>
        ''' Returns Name, so the object shows as its name wherever it is turned into text, such as a
        ''' list item. A new instance gives an empty string, and a Name set to Nothing gives
        ''' Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

#End Region
    End Class
End Namespace
