Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables
Namespace eBook.Interfaces
    ''' <summary>
    ''' The definition of a configurable book field, as a control that shows the field carries it
    ''' (WinForms eBook.Controls.CLS_DetailGridColumn).
    ''' </summary>
    Public Interface iField
        ''' <summary>
        ''' All 45 members are read-write properties, so an implementing control must supply both
        ''' Get and Set for each; the interface declares no methods or events.
        ''' </summary>
        Property AutomaticSpecialFunction As Boolean
        Property BaseField As Integer
        ''' <summary>
        ''' BindingBookName, like CalculationOrder, Formula, HelpName, Length, LinkToBook, Multiple
        ''' and Validation, has no counterpart among CLS_TemplateFieldInfo's properties.
        ''' </summary>
        Property BindingBookName As String
        Property BindingField As String
        Property BindingTable As Integer
        Property CalculationOrder As Integer
        Property Coord_X As Integer
        Property Coord_Y As Integer
        Property DefaultValue As String
        Property Definitive As Boolean
        Property Description As String
        Property Documentation As String
        ''' <summary>
        ''' Typed as the eVariable enum imported from CLS_EnvironmentVariables, whereas
        ''' CLS_TemplateFieldInfo keeps the same field as a plain Integer.
        ''' </summary>
        Property EnvironmentVariable As eVariable
        Property FieldType As String
        Property FilterField As String
        Property Formula As String
        Property HelpId As Integer
        Property HelpName As String
        Property Hide As Boolean
        Property ActualizaChecka As Boolean
        Property HourType As Boolean
        Property Id As Integer
        Property IsEmail As Boolean
        Property IsKeyField As Boolean
        Property IsMandatory As Boolean
        Property IsPassword As Boolean
        Property IsTotalizable As Boolean
        Property Length As Integer
        Property Letter As String
        Property LinkToBook As Integer
        Property UseColor As Boolean
        Property LinkToBookName As String
        Property MultiLine As Boolean
        Property Multiple As Boolean
        Property PageIndex As Integer
        Property ParentField As String
        Property PasswordTable As Integer
        ''' <summary>
        ''' A single Char, as in CLS_TemplateFieldInfo, so only one character fits.
        ''' </summary>
        Property SectionType As Char
        Property SpecialFunction As String
        Property SpecialValidation As String
        Property TabIndex As Integer
        Property TemplateId As Integer
        Property Unique As Boolean
        Property Validation As String
        Property WebService As String
    End Interface
End Namespace
