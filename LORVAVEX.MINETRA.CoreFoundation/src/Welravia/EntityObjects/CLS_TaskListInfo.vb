' Describes a task list record so that property grids and data-binding components can show it.
' Those components read the System.ComponentModel attributes on each property, such as category,
' Spanish description, display name and the browsable, bindable and read-only flags. The nested
' FieldName class supplies the storage column name for each property. The constructor starts every
' string property as empty rather than Nothing.
Imports System.ComponentModel

Namespace Welravia.EntityObjects

<Description("Responsable de definir la estructura de la entidad Listas de Tareas")>
Public Class CLS_TaskListInfo

    #Region "Contantes"
    ''' <summary>
    ''' Most column names here differ from their property names, for example Id maps to
    ''' "TaskList_Id" and CreationDate to "Create_Date"; only Code and Description match, so mapping
    ''' code must use these constants.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "TaskList_Id"
        Public Const Code As String = "Code"
        Public Const Name As String = "TaskList_Name"
        Public Const Description As String = "Description"
        Public Const EnabledStatus As String = "Enabled_Status"
        Public Const CreationDate As String = "Create_Date"
        Public Const CreationUser As String = "Create_User"
        Public Const CurrentStep As String = "Current_Step"
        Public Const IsSilenceMode As String = "Silence_Mode"
    End Class
    #End Region

    ''' <summary>
    ''' Only the string properties and IsSilenceMode are set. Id, CurrentStep and EnabledStatus keep
    ''' their defaults of 0 and False, and CreationDate keeps Date's default value.
    ''' </summary>
    Public Sub New()
        Description = String.Empty
        Code = String.Empty
        CreationUser = String.Empty
        Name = String.Empty
        IsSilenceMode = False
    End Sub

    ''' <summary>
    ''' ReadOnly(True) here and on every other property only stops property grids and designers from
    ''' editing the value; the auto-implemented setter stays public to code.
    ''' </summary>
    <Category("Data")>
    <Description("Indica el id de la lista de tareas")>
    <DisplayName("Id")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property Id As Integer

    <Category("Data")>
    <Description("Indica la clave de la tarea")>
    <DisplayName("Clave")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property Code As String

    <Category("Data")>
    <Description("Indica el nombre de la lista de tareas")>
    <DisplayName("Nombre")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property Name As String

    <Category("Data")>
    <Description("Indica la descripción de la lista de tareas")>
    <DisplayName("Descripcion")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property Description As String

    <Category("Data")>
    <Description("Indica si la lista está habilitada o deshabilitada")>
    <DisplayName("Activa")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property EnabledStatus As Boolean

    <Category("Data")>
    <Description("Indica la fecha de creación de la lista de tareas")>
    <DisplayName("FechaCreacion")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property CreationDate As Date

    <Category("Data")>
    <Description("Indica el usuario que creó la lista de tareas")>
    <DisplayName("UsuarioCreacion")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property CreationUser As String

    ''' <summary>
    ''' No range is enforced on this value, so a new instance starts at step 0 until it is assigned.
    ''' </summary>
    <Category("Data")>
    <Description("Indica el paso en el cual se encuentra la ejecución de la lista de tareas")>
    <DisplayName("PasoActual")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property CurrentStep As Integer

    <Category("Data")>
    <Description("Indica si la lista de tareas debe ejecutarse sin la pantalla de interacción con el usuario.")>
    <DisplayName("ModoSilecionso")>
    <Browsable(True)>
    <Bindable(True)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property IsSilenceMode As Boolean


End Class
End Namespace
