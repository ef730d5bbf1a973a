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
#End Region

End Class
End Namespace
