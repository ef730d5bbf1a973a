' Holds one policy configuration record (key, name, status, book, template, running folio and
' accounting system) as auto-properties. Component-model attributes let data-bound designers and
' property grids show these values. The nested FieldName class pairs each property with the column
' name used to read or write it, so mapping code can name columns through constants rather than
' literals.
Imports System.ComponentModel
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_PolicyConfigInfo
        ''' <summary>
        ''' Code and Name are set through their backing fields, so a new instance holds empty
        ''' strings rather than Nothing. Every other property keeps its type default, so Status
        ''' starts as Inactivo (0) and the ids and folio start at 0.
        ''' </summary>
        Public Sub New()
            _Code = String.Empty
            _Name = String.Empty
        End Sub

        ''' <summary>
        ''' ReadOnly(True), here and on the other attributed properties, only tells designers and
        ''' property grids to block editing. Code can still assign the value.
        ''' </summary>
        <Bindable(True), _
           [ReadOnly](True), _
          Browsable(True), _
          Category("Datos"), _
          Description("Indica el id de la configuración."), _
          DesignOnly(False)> _
        Public Property Id As Integer

        <Bindable(True), _
            [ReadOnly](True), _
           Browsable(True), _
           Category("Datos"), _
           Description("Indica la clave de la configuración."), _
           DesignOnly(False)> _
        Public Property Code As String

        <Bindable(True), _
         [ReadOnly](True), _
        Browsable(True), _
         Category("Datos"), _
         Description("Indica el id de la configuración."), _
         DesignOnly(False), _
        DisplayName("Nombre")> _
        Public Property Name As String

        <Bindable(True), _
         [ReadOnly](True), _
        Browsable(True), _
         Category("Datos"), _
         Description("Indica el estatus de la configuración."), _
         DesignOnly(False), _
         DisplayName("Estatus")> _
        Public Property Status As eStatus

        <Bindable(True), _
         [ReadOnly](True), _
        Browsable(True), _
         Category("Datos"), _
         Description("Indica el id del book que se captura en esta configuración."), _
         DesignOnly(False), _
         DisplayName("IdBook")> _
        Public Property BookId As Integer

        <Bindable(True), _
         [ReadOnly](True), _
        Browsable(True), _
         Category("Datos"), _
         Description("Indica el id de la plantilla que usa esta configuración."), _
         DesignOnly(False), _
         DisplayName("IdPlantilla")> _
        Public Property TemplateId As Integer


        ''' <summary>
        ''' Stored as Long and shown under the display name SiguienteFolio, while its column
        ''' constant is FolioAct_Grupo.
        ''' </summary>
        <Bindable(True), _
         [ReadOnly](True), _
        Browsable(True), _
         Category("Datos"), _
         Description("Indica el folio actual que lleva la configuracion."), _
         DesignOnly(False), _
         DisplayName("SiguienteFolio")> _
        Public Property ActualFolio As Long

        ''' <summary>
        ''' Unlike the other properties, this one carries no component-model attributes.
        ''' </summary>
        Public Property AccountingSystemId As Integer

        Public Enum eStatus As Integer
            Inactivo = 0
            Activo = 1
        End Enum

        Public Class FieldName
            Public Const Id As String = "Num_doc"
            Public Const Code As String = "Code"
            Public Const Name As String = "Nombre"
            Public Const Status As String = "Estatus"
            Public Const BookId As String = "Book"
            Public Const TemplateId As String = "Plantilla"
            Public Const ActualFolio As String = "FolioAct_Grupo"
            Public Const AccountingSystemId As String = "AccountingSystemId"
        End Class
    End Class
End Namespace
