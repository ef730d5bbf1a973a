Namespace eBOOK.DataLayer
''' <summary>
''' A CE01DOCS row: the header of a template or of a view. A new object is an active template
''' (ESTATUS "A") with every other value empty or 0.
''' </summary>
Public Class CLS_CONF_DOC
    Inherits CLS_BaseDataObject

#Region "Variables"
    Protected m_cve_doc As Integer
    Protected Const SelectColumns As String = "CVE_DOC, DESC_DOC, ALTO_PNLENC, COMMON_TEMPLATE, CVE_BLOQ, ESTATUS, PLANTILLA_PADRE, REPORTE, TIPO_DOC, ULT_ACC, ULT_PASW, VERSION"
#End Region

#Region "Propiedades"
    Public Property Cve_Doc As Integer
        Get
            Return m_cve_doc
        End Get
        Set(value As Integer)
            m_cve_doc = value
        End Set
    End Property
    Public Property Alto_Pnlenc As Integer
    Public Property Common_Template As Integer
    Public Property Cve_Bloq As Integer
    Public Property Desc_Doc As String = String.Empty
    Public Property Estatus As Char = "A"c
    Public Property PlantillaPadre As Integer
    Public Property Reporte As String = String.Empty
    Public Property Tipo_Doc As Integer
    Public Property Ult_Acc As String = String.Empty
    Public Property Ult_Pasw As String = String.Empty
    Public Property Version As String = String.Empty
#End Region

#Region "Constructor"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the row of this CVE_DOC; a key that is not there leaves the defaults.
    ''' </summary>
    Public Sub New(ByVal Cve_Doc As Integer)
        Dim Rows As DataTable = ExecuteDatatable("SELECT " & SelectColumns & " FROM CE01DOCS WHERE CVE_DOC = @CveDoc", {"@CveDoc"}, {Cve_Doc})
        If Rows.Rows.Count > 0 Then Load(Rows.Rows(0))
    End Sub
#End Region

#Region "Métodos"
    Protected Sub Load(ByVal Row As DataRow)
        m_cve_doc = CInt(Row("CVE_DOC"))
        Desc_Doc = Row("DESC_DOC").ToString.Trim
        Alto_Pnlenc = If(IsDBNull(Row("ALTO_PNLENC")), 0, CInt(Row("ALTO_PNLENC")))
        Common_Template = If(IsDBNull(Row("COMMON_TEMPLATE")), 0, CInt(Row("COMMON_TEMPLATE")))
        Cve_Bloq = If(IsDBNull(Row("CVE_BLOQ")), 0, CInt(Row("CVE_BLOQ")))
        Estatus = If(IsDBNull(Row("ESTATUS")), " "c, CChar(Row("ESTATUS").ToString))
        PlantillaPadre = If(IsDBNull(Row("PLANTILLA_PADRE")), 0, CInt(Row("PLANTILLA_PADRE")))
        Reporte = Row("REPORTE").ToString
        Tipo_Doc = If(IsDBNull(Row("TIPO_DOC")), 0, CInt(Row("TIPO_DOC")))
        Ult_Acc = Row("ULT_ACC").ToString
        Ult_Pasw = Row("ULT_PASW").ToString
        Version = Row("VERSION").ToString
    End Sub

    ''' <summary>
    ''' The key of the first row of this description with this object's Tipo_Doc and Estatus; 0 when
    ''' there is none.
    ''' </summary>
    Public Function GetCveDoc(ByVal Description As String) As Integer
        Dim Found As Object = ExecuteScalar("SELECT CVE_DOC FROM CE01DOCS WHERE DESC_DOC = @Desc AND TIPO_DOC = @Tipo AND ESTATUS = @Estatus ORDER BY CVE_DOC",
                                            {"@Desc", "@Tipo", "@Estatus"}, {Description, Tipo_Doc, CStr(Estatus)})
        Return If(Found Is Nothing, 0, CInt(Found))
    End Function

    ''' <summary>
    ''' Inserts the row when Cve_Doc is 0, else updates it; returns Cve_Doc.
    ''' </summary>
    Public Function Save() As Integer
        Dim Columns As String() = SelectColumns.Split(","c).Skip(1).Select(Function(Column) Column.Trim).ToArray()
        Dim Values As Object() = {Desc_Doc, Alto_Pnlenc, Common_Template, Cve_Bloq, CStr(Estatus), PlantillaPadre, Reporte, Tipo_Doc, Ult_Acc, Ult_Pasw, Version}
        If m_cve_doc = 0 Then m_cve_doc = InsertRow("CE01DOCS", Columns, Values) Else UpdateRow("CE01DOCS", "CVE_DOC", m_cve_doc, Columns, Values)
        Return m_cve_doc
    End Function
#End Region

End Class
End Namespace
