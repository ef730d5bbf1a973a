' A DevExpress grid column that also implements iField through auto-properties, so one object can
' sit in a grid's column list and be handled wherever an iField is expected. The properties hold
' no logic; each value is only stored and returned. Five members use Shadows instead of
' Implements, which gives the column separate copies of names that GridColumn already defines.
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables

Namespace eBook.Controls
    ''' <summary>
    ''' Inheriting GridColumn lets an instance go into a grid's Columns collection like any other
    ''' column, while iField-based code reads the field metadata below.
    ''' </summary>
    Public Class CLS_DetailGridColumn
        Inherits GridColumn
        Implements iField


        Public Property AutomaticSpecialFunction As Boolean Implements iField.AutomaticSpecialFunction

        Public Property BaseField As Integer Implements iField.BaseField

        Public Property BindingBookName As String Implements iField.BindingBookName

        Public Property BindingField As String Implements iField.BindingField

        Public Property BindingTable As Integer Implements iField.BindingTable

        Public Property CalculationOrder As Integer Implements iField.CalculationOrder

        Public Property Coord_X As Integer Implements iField.Coord_X

        Public Property Coord_Y As Integer Implements iField.Coord_Y

        Public Property DefaultValue As String Implements iField.DefaultValue

        Public Property Definitive As Boolean Implements iField.Definitive

        Public Property Description As String Implements iField.Description

        ''' <summary>
        ''' Shadows hides the base DisplayFormat; a caller holding this object as a GridColumn
        ''' reaches the grid's own format settings, not this string, so the two values never affect
        ''' each other.
        ''' </summary>
        Public Shadows Property DisplayFormat As String

        Public Property Documentation As String Implements iField.Documentation

        Public Property EnvironmentVariable As eVariable Implements iField.EnvironmentVariable

        ''' <summary>
        ''' The grid reads the base GridColumn.FieldName, so assigning this string through a
        ''' CLS_DetailGridColumn reference does not change which data the column shows.
        ''' </summary>
        Public Shadows Property FieldName As String

        Public Property FieldType As String Implements iField.FieldType

        Public Property FilterField As String Implements iField.FilterField

        Public Property Formula As String Implements iField.Formula

        Public Property HelpId As Integer Implements iField.HelpId

        Public Property HelpName As String Implements iField.HelpName

        Public Property Hide As Boolean Implements iField.Hide

        Public Property ActualizaChecka As Boolean Implements iField.ActualizaChecka

        Public Property HourType As Boolean Implements iField.HourType

        Public Property Id As Integer Implements iField.Id

        Public Property IsEmail As Boolean Implements iField.IsEmail

        Public Property IsKeyField As Boolean Implements iField.IsKeyField

        Public Property IsMandatory As Boolean Implements iField.IsMandatory

        Public Property IsPassword As Boolean Implements iField.IsPassword

        Public Property IsTotalizable As Boolean Implements iField.IsTotalizable

        Public Property Length As Integer Implements iField.Length

        Public Property Letter As String Implements iField.Letter

        Public Property LinkToBook As Integer Implements iField.LinkToBook

        Public Property UseColor As Boolean Implements iField.UseColor

        Public Property LinkToBookName As String Implements iField.LinkToBookName

        Public Property MultiLine As Boolean Implements iField.MultiLine

        Public Property Multiple As Boolean Implements iField.Multiple

        Public Property PageIndex As Integer Implements iField.PageIndex

        Public Property ParentField As String Implements iField.ParentField

        Public Property PasswordTable As Integer Implements iField.PasswordTable

        ''' <summary>
        ''' This flag is stored on its own, and setting it leaves the base column's read-only
        ''' setting unchanged.
        ''' </summary>
        Public Shadows Property [ReadOnly] As Boolean

        Public Property SectionType As Char Implements iField.SectionType

        Public Property SpecialFunction As String Implements iField.SpecialFunction

        Public Property SpecialValidation As String Implements iField.SpecialValidation

        Public Property TabIndex As Integer Implements iField.TabIndex

        Public Property TemplateId As Integer Implements iField.TemplateId

        Public Property Unique As Boolean Implements iField.Unique

        Public Property Validation As String Implements iField.Validation

        ''' <summary>
        ''' An Integer unrelated to the base View property; which of the two a caller gets depends
        ''' on the declared type of its reference.
        ''' </summary>
        Public Shadows Property View As Integer

        Public Property WebService As String Implements iField.WebService

        ''' <summary>
        ''' Setting this Width through this type stores a number without resizing the column, since
        ''' the grid uses the base GridColumn.Width.
        ''' </summary>
        Public Shadows Property Width As Integer
    End Class
End Namespace
