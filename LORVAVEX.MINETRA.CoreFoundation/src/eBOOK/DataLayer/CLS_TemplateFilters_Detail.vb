' Holds one filter field definition as plain properties with no behavior. Text members start as
' empty strings and the Ask and Obligatorio flags start False, so a new instance has no Nothing
' text fields.
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.CoreFoundation.DTO
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess

Namespace eBOOK.DataLayer
Public Class CLS_TemplateFilters_Detail
#Region "Propiedades"
    Public Property Id As Integer
    Public Property VariableName As String = String.Empty
    Public Property Concatena As String = String.Empty
    Public Property FieldName As String = String.Empty
    Public Property FieldDescription As String = String.Empty
    Public Property FieldBookType As String = String.Empty
    Public Property SectionType As String = String.Empty
    ''' <summary>
    ''' Operator is a Visual Basic keyword, so the brackets let it serve as a property name.
    ''' </summary>
    Public Property [Operator] As String = String.Empty
    Public Property DefValue As String = String.Empty
    Public Property Ask As Boolean = False
    Public Property EnvironmentVariable As Integer
    Public Property SoloLectura As Boolean
    Public Property Obligatorio As Boolean = False
    Public Property FieldHelpId As Integer
#End Region
End Class
End Namespace
