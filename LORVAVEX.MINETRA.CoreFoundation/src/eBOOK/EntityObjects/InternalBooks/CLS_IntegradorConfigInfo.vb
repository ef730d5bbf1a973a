' Describes one integrator configuration: identifying text, the book, view and schedule it points
' at, and paired Sys/No integer settings for add, edit, delete, tracing and tools. The nested
' FieldName constants give the field name for each property and are kept in step with them only by
' hand.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_IntegradorConfigInfo
#Region "Clase de campos de la base de datos"
    Public Class FieldName
        ''' <summary>
        ''' The spelling matches the other entity classes' Id constants only when case is ignored.
        ''' </summary>
        Public Const Id As String = "num_doc"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
        Public Const Descripcion As String = "Descripcion"
        Public Const UsarAgenda As String = "UsarAgenda"
        Public Const BookId As String = "BookId"
        Public Const ViewId As String = "ViewId"
        Public Const ScheduleId As String = "ScheduleId"
        Public Const ShowEmailButton As String = "ShowEmailButton"
        Public Const SysAdd As String = "SysAdd"
        Public Const NoAdd As String = "NoAdd"
        Public Const SysEdit As String = "SysEdit"
        Public Const NoEdit As String = "NoEdit"
        Public Const SysDelete As String = "SysDelete"
        Public Const NoDelete As String = "NoDelete"
        Public Const SysTracing As String = "SysTracing"
        Public Const NoTracing As String = "NoTracing"
        Public Const SysTools As String = "SysTools"
        Public Const NoTools As String = "NoTools"
        Public Const AutoSummaryTypeNum As String = "AutoSummaryTypeNum"
    End Class
#End Region
    Public Property Id() As Integer
    Public Property Clave() As String
    Public Property Nombre() As String
    Public Property Descripcion() As String
    Public Property UsarAgenda() As Boolean
    Public Property BookId() As Integer
    Public Property ViewId() As Integer
    Public Property ScheduleId() As Integer
    Public Property ShowEmailButton As Boolean
    ''' <summary>
    ''' Each operation has both a Sys and a No Integer rather than one Boolean. Nothing in this
    ''' class relates the two values or limits their range.
    ''' </summary>
    Public Property SysAdd As Integer
    Public Property NoAdd As Integer
    Public Property SysEdit As Integer
    Public Property NoEdit As Integer
    Public Property SysDelete As Integer
    Public Property NoDelete As Integer
    Public Property SysTracing As Integer
    Public Property NoTracing As Integer
    Public Property SysTools As Integer
    Public Property NoTools As Integer
    ''' <summary>
    ''' AutoSummaryTypeNum is a Boolean, unlike the Integer Sys/No settings above it.
    ''' </summary>
    Public Property AutoSummaryTypeNum As Boolean
End Class
End Namespace
