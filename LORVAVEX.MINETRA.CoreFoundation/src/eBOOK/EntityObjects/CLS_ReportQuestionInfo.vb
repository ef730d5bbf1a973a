' Holds one filter question of a report as plain properties: its variable name, prompt, data type,
' source table and field, comparison operator, default value, report and help ids, plus read-only,
' required, parent-filter and multiple-help settings. The nested FieldsNames class holds a string
' constant with the field name for each of these values.
Namespace eBook.EntityObjects
Public Class CLS_ReportQuestionInfo

    Public Property Id As Integer
    Public Property FilterName As String
    Public Property FilterPrompt As String
    Public Property FieldType As String
    Public Property FieldTable As String
    Public Property FieldName As String
    Public Property CompareOperator As String
    Public Property DefaultValue As String
    Public Property ReportId As Integer
    Public Property HelpId As Integer
    Public Property EnvironmentVariable As Integer
    Public Property SoloLectura As Boolean
    Public Property Obligatorio As Boolean
    ''' <summary>
    ''' This is the only string property with an initializer, so FiltroPadre starts empty while the
    ''' other string properties start as Nothing.
    ''' </summary>
    Public Property FiltroPadre As String=String.Empty
    Public Property AyudaMultiple as Boolean 

    Public Class FieldsNames
        Public Const Id As String = "ID"
        Public Const FilterNAme As String = "VARIABLE"
        Public Const Description As String = "DESCRIPCION"
        Public Const FieldType As String = "TIPO_DATO"
        Public Const FieldTable As String = "TABLADATO"
        Public Const FieldName As String = "CAMPO"
        ''' <summary>
        ''' Operator is a reserved word in Visual Basic, so the name is bracketed where it is
        ''' declared.
        ''' </summary>
        Public Const [Operator] As String = "COMPARATIVO"
        Public Const DefaultValue As String = "DEFVALUE"
        Public Const ReportId As String = "ID_CONF"
        Public Const HelpId As String = "HELPID"
        ''' <summary>
        ''' This constant is spelled EnviromentVariable, unlike the EnvironmentVariable property, so
        ''' code must use this exact name.
        ''' </summary>
        Public Const EnviromentVariable As String = "ENVIRONMENTVARIABLE"
        Public Const Obligatorio As String = "Obligatorio"
        public Const SoloLectura as String= "SoloLectura"
        Public Const FiltroPadre As String = "FiltroPadre"
        Public Const AyudaMultiple As String = "AyudaMultiple"
    End Class

End Class
End Namespace
