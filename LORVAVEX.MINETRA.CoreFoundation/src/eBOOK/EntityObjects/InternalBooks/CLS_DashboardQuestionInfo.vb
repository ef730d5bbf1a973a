' Holds one dashboard filter question: its prompt, the table and field it targets, a comparison
' operator, a default value, report and help ids, and the Obligatorio, SoloLectura and
' AyudaMultiple flags, with nested string constants naming each stored value.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_DashboardQuestionInfo

        ''' <summary>
        ''' Being Const, these strings are copied into any assembly that uses them, so changing one
        ''' means rebuilding those callers.
        ''' </summary>
        Public Class FieldsNames
            Public Const Id As String = "ID"
            Public Const FilterNAme As String = "VARIABLE"
            Public Const Description As String = "DESCRIPCION"
            Public Const FieldType As String = "TIPO_DATO"
            Public Const FieldTable As String = "TABLADATO"
            Public Const FieldName As String = "CAMPO"
            ''' <summary>
            ''' Brackets are needed because Operator is a reserved word in Visual Basic.
            ''' </summary>
            Public Const [Operator] As String = "COMPARATIVO"
            Public Const DefaultValue As String = "DEFVALUE"
            Public Const ReportId As String = "ID_CONF"
            Public Const HelpId As String = "HELPID"
            Public Const EnviromentVariable As String = "ENVIRONMENTVARIABLE"
            Public Const Obligatorio As String = "Obligatorio"
            Public Const SoloLectura As String = "SoloLectura"
            Public Const FiltroPadre As String = "FiltroPadre"
            Public Const AyudaMultiple As String = "AyudaMultiple"
        End Class

        ''' <summary>
        ''' Only FiltroPadre starts as an empty string; the other String properties start as
        ''' Nothing.
        ''' </summary>
        Public Sub New()
            FiltroPadre = String.Empty
        End Sub

        Public Property Id() As Integer
        Public Property FilterName() As String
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
        Public Property FiltroPadre As String
        Public Property AyudaMultiple As Boolean
    End Class
End Namespace
