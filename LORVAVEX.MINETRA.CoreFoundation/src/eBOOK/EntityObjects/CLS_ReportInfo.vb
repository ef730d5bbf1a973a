' Holds the settings of one report definition as plain properties, several with defaults: the text
' settings start as empty strings, ReporteX, IsActive and ActualizarPorChk start on, and IsBasic
' and IsCommonTemplate start off. A nested enum sorts reports into three kinds. The nested
' FieldsNames class holds one string constant per property, giving the field name used for that
' value.
Namespace eBook.EntityObjects
Public Class CLS_ReportInfo
    Public Property Id As Integer
    Public Property Name As String
    Public Property Configuration As String = String.Empty
    Public Property IsBasic As Boolean = False
    Public Property SQLStatement As String = String.Empty
    Public Property ReporteX As Boolean = True
    Public Property BookWorkSpaceId As Integer
    Public Property StoredProcedure As String = String.Empty
    Public Property IsActive As Boolean = True
    Public Property IsCommonTemplate As  Boolean = False
    ''' <summary>
    ''' GenerateXls, GenerateXml, Id, BookWorkSpaceId and IdMailHelp have no initializer, so they
    ''' start as False or 0.
    ''' </summary>
    Public Property GenerateXls As Boolean 
    Public Property GenerateXml As Boolean
    Public Property IdMailHelp As Integer
    Public Property Description As String = String.Empty
    ''' <summary>
    ''' With no initializer this starts at the enum's first member, ReportesDeUsuario, whose value
    ''' is 0.
    ''' </summary>
    Public Property ReportType As eReportType
    Public Property ActualizarPorChk As Boolean = True

    Public Enum eReportType
        ReportesDeUsuario
        ReportesDeLosModulos
        ReportesInternos
    End Enum

    Public Class FieldsNames
        Public Const Id As String = "ID"
        Public Const Name As String = "NOMBRE"
        Public Const Configuration As String = "CADENA"
        ''' <summary>
        ''' Constant names do not always match property names: Basico pairs with IsBasic.
        ''' </summary>
        Public Const Basico As String = "BASICO"
        Public Const SQLStatement As String = "SENTENCIASQL"
        Public Const ReporteX As String = "REPORTEX"
        Public Const BookWorkspaceId As String = "TABLERO"
        Public Const StoredProcedure As String = "STOREDPROC"
        Public Const IsActive As String = "ESTATUS"
        Public Const IsCommonTemplate As String = "COMMON_TEMPLATE"
        Public Const GenerateXls As String = "GENERATEXLS"
        Public Const GenerateXml As String = "GENERATEXML"
        ''' <summary>
        ''' The property is IdMailHelp, this constant is MailHelpId, and its value is "IdHelpMail",
        ''' so look up the field through the constant rather than spelling it from the property
        ''' name.
        ''' </summary>
        Public Const MailHelpId As String = "IdHelpMail"
        Public Const Description As String = "Description"
        Public Const ReportType As String = "ReportType"
        Public Const ActualizarPorChk As String = "ActualizarPorChk"
    End Class
End Class
End Namespace
