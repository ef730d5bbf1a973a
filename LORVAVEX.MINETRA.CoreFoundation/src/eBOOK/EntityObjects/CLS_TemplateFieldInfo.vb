Namespace eBook.EntityObjects
''' <summary>
''' A template field of the type kept in DOC_CVE02 (CLS_DOC_CVE02): FieldType is
''' My.Resources.Ltr_YesPhrase for the fields of CLS_Template_Fields, "GRID" for a grid that
''' CLS_Template.VerifyTemplateFields copies.
''' </summary>
Public Class CLS_TemplateFieldInfo
    ''' <summary>
    ''' Every Integer property here starts at 0 and every Boolean at False, except the one noted
    ''' below.
    ''' </summary>
    Public Property Id As Integer
    Public Property TemplateId As Integer
    ''' <summary>
    ''' A Char holds exactly one character; unset, it is ChrW(0), not a space.
    ''' </summary>
    Public Property SectionType As Char
    ''' <summary>
    ''' Every String property starts as String.Empty, so an unset text field reads as an empty
    ''' string, never Nothing.
    ''' </summary>
    Public Property FieldName As String = String.Empty
    Public Property FieldType As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property HelpId As Integer
    Public Property BindingField As String = String.Empty
    Public Property BindingTable As Integer
    Public Property FilterField As String = String.Empty
    Public Property ParentField As String = String.Empty
    Public Property BaseField As Integer
    Public Property Coord_X As Integer
    Public Property Coord_Y As Integer
    Public Property Width As Integer
    Public Property TabIndex As Integer
    Public Property PageIndex As Integer
    Public Property DefaultValue As String = String.Empty
    Public Property Documentation As String = String.Empty
    Public Property AutomaticSpecialFunction As Boolean
    Public Property SpecialFunction As String = String.Empty
    Public Property SpecialValidation As String = String.Empty
    Public Property IsKeyField As Boolean
    Public Property IsMandatory As Boolean
    Public Property Hide As Boolean
    Public Property IsPassword As Boolean
    Public Property PasswordTable As Integer
    Public Property Definitive As Boolean
    ''' <summary>
    ''' Bracketed because ReadOnly is a Visual Basic keyword; callers still write .ReadOnly.
    ''' </summary>
    Public Property [ReadOnly] As Boolean
    Public Property Unique As Boolean
    Public Property WebService As String = String.Empty
    ''' <summary>
    ''' The only Boolean that starts True; the other eight Booleans start False.
    ''' </summary>
    Public Property ActualizaChecka As Boolean = True
    ''' <summary>
    ''' An Integer here, while iField declares EnvironmentVariable as the eVariable enum, so copying
    ''' between the two converts the enum to and from its number.
    ''' </summary>
    Public Property EnvironmentVariable As Integer
    Public Property DisplayFormat As String = String.Empty
    Public Property FunctionInParameters As String = String.Empty
    Public Property FunctionOutParameters As String = String.Empty
End Class
End Namespace
