Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' Views: the CE01DOCS rows of TIPO_DOC TIPO_VISTA, each over the book of its CVE_BLOQ. The searches
''' and help tables read active views (ESTATUS "A") unless the criteria give another status.
''' </summary>
Public Class CLS_VIEW
    Inherits CLS_CONF_DOC

#Region "Variables"
    Public Const TIPO_VISTA As Integer = 1
#End Region

#Region "Constructor"
    Public Sub New()
        Tipo_Doc = TIPO_VISTA
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>
    ''' The views matching every criterion that differs from a new CLS_VIEW; ESTATUS always counts.
    ''' </summary>
    Public Function FindBy(ByVal Filter As CLS_VIEW) As CLS_VIEW()
        Return (From Row As DataRow In Search(SelectColumns, Filter, "CVE_DOC").Rows
                Select NewView(Row)).ToArray()
    End Function

    ''' <summary>
    ''' As FindBy, with only Cve_Doc and Desc_Doc filled.
    ''' </summary>
    Public Shared Function SimpleHelp_FindBy(ByVal Filter As CLS_VIEW) As CLS_VIEW()
        Return (From Row As DataRow In Search("CVE_DOC, DESC_DOC", Filter, "CVE_DOC").Rows
                Select New CLS_VIEW With {.Cve_Doc = CInt(Row("CVE_DOC")), .Desc_Doc = Row("DESC_DOC").ToString.Trim}).ToArray()
    End Function

    Public Shared Function GetSimpleHelpTable() As DataTable
        Return HelpTable(String.Empty, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' The views over this book.
    ''' </summary>
    Public Shared Function GetSimpleHelpTable(ByVal BookId As Integer) As DataTable
        Return HelpTable(" AND CVE_BLOQ = @BookId", {"@BookId"}, {BookId})
    End Function

    ''' <summary>
    ''' The views over this book when the registry holds it as a book of another project.
    ''' </summary>
    Public Shared Function GetSimpleHelpTableExternalBook(ByVal BookId As Integer) As DataTable
        Return HelpTable(" AND CVE_BLOQ = @BookId AND CVE_BLOQ IN (SELECT Id FROM CONF_BLOQ WHERE projectId <> 0)", {"@BookId"}, {BookId})
    End Function

    ''' <summary>
    ''' The views over the books that are the base of a module.
    ''' </summary>
    Public Shared Function GetSimpleHelpTableActualizarProyectobyBiblioteca() As DataTable
        Return HelpTable(" AND CVE_BLOQ IN (SELECT Id FROM CONF_BLOQ WHERE " & CLS_BookInfo.FieldName.IsForModule & " = 1)", Nothing, Nothing)
    End Function

    ''' <summary>
    ''' The key of the active view of this description; 0 when there is none.
    ''' </summary>
    Public Shared Function GetViewId(ByVal ViewName As String) As Integer
        Dim Found As DataTable = HelpTable(" AND DESC_DOC = @Name", {"@Name"}, {If(ViewName, String.Empty).Trim})
        Return If(Found.Rows.Count = 0, 0, CInt(Found.Rows(0)("CVE_DOC")))
    End Function
#End Region

#Region "Métodos privados"
    Private Shared Function NewView(ByVal Row As DataRow) As CLS_VIEW
        Dim View As New CLS_VIEW
        View.Load(Row)
        Return View
    End Function

    Private Shared Function HelpTable(ByVal Criteria As String, ByVal Names As String(), ByVal Values As Object()) As DataTable
        Return New CLS_VIEW().ExecuteDatatable("SELECT CVE_DOC, DESC_DOC FROM CE01DOCS WHERE TIPO_DOC = " & TIPO_VISTA & " AND ESTATUS = 'A'" & Criteria & " ORDER BY DESC_DOC", Names, Values)
    End Function

    Private Shared Function Search(ByVal SelectList As String, ByVal Filter As CLS_VIEW, ByVal OrderBy As String) As DataTable
        Dim Defaults As New CLS_VIEW
        Dim Criteria As New List(Of String) From {"TIPO_DOC = @TIPO_DOC", "ESTATUS = @ESTATUS"}
        Dim Names As New List(Of String) From {"@TIPO_DOC", "@ESTATUS"}
        Dim Values As New List(Of Object) From {TIPO_VISTA, Filter.Estatus.ToString}
        Dim Add = Sub(Column As String, Value As Object, DefaultValue As Object)
                      If Object.Equals(Value, DefaultValue) Then Return
                      Criteria.Add(Column & " = @" & Column)
                      Names.Add("@" & Column)
                      Values.Add(Value)
                  End Sub
        Add("CVE_DOC", Filter.Cve_Doc, Defaults.Cve_Doc)
        Add("CVE_BLOQ", Filter.Cve_Bloq, Defaults.Cve_Bloq)
        Add("COMMON_TEMPLATE", Filter.Common_Template, Defaults.Common_Template)
        Add("DESC_DOC", Filter.Desc_Doc, Defaults.Desc_Doc)
        Add("PLANTILLA_PADRE", Filter.PlantillaPadre, Defaults.PlantillaPadre)
        Add("ALTO_PNLENC", Filter.Alto_Pnlenc, Defaults.Alto_Pnlenc)
        Add("ULT_PASW", Filter.Ult_Pasw, Defaults.Ult_Pasw)
        Return Defaults.ExecuteDatatable("SELECT " & SelectList & " FROM CE01DOCS WHERE " & String.Join(" AND ", Criteria) & " ORDER BY " & OrderBy, Names.ToArray, Values.ToArray)
    End Function
#End Region

End Class
End Namespace
