Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.BusinessLayer
''' <summary>
''' The fields of a template, in their order.
''' </summary>
Public Class CLS_Template_Field_Collection
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Returns the index at which the field was stored; fields keep the order in which they are
    ''' added.
    ''' </summary>
    Public Function Add(ByVal Field As CLS_Template_Fields) As Integer
        Return List.Add(Field)
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CLS_Template_Fields
        Get
            ' An Index outside 0 to Count - 1 raises an ArgumentOutOfRangeException from the
            ' underlying list.
            Return CType(List(Index), CLS_Template_Fields)
        End Get
    End Property

    ''' <summary>
    ''' The template's fields from the database of ConnectionString: its text, date, key and yes/no
    ''' fields (DOC_GRL01), those of DOC_CVE02, then its numbers (BK_3_TMPL_NUM, through CLS_Doc_Num03).
    ''' </summary>
    Public Shared Function getTemplateFields(ByVal ConnectionString As String, ByVal TemplateId As Integer) As CLS_Template_Field_Collection
        ' Passing Nothing as the section loads the fields of every section.
        Return getTemplateFields(ConnectionString, TemplateId, Nothing)
    End Function

    ''' <summary>
    ''' The template's fields of one section ("E" header, "D" detail), from the system database.
    ''' </summary>
    Public Shared Function getTemplateFields(ByVal TemplateId As Integer, ByVal SectionType As String) As CLS_Template_Field_Collection
        ' The connection string comes from a newly built CLS_BaseDataObject, that is, its default
        ' connection.
        Return getTemplateFields(New CLS_BaseDataObject().ConnectionString, TemplateId, SectionType)
    End Function

    ''' <summary>
    ''' Fills the collection in three passes, so indexes run through the DOC_GRL01 fields first,
    ''' then the DOC_CVE02 fields, then the number fields.
    ''' </summary>
    Private Shared Function getTemplateFields(ByVal ConnectionString As String, ByVal TemplateId As Integer, ByVal SectionType As String) As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection
        Dim Text As New CLS_DOC_GRL01 With {.ConnectionString = ConnectionString, .Cve_Doc = TemplateId}
        Dim Other As New CLS_TemplateFieldInfo With {.TemplateId = TemplateId}
        Dim NumberFilter As String = "CVE_DOC = @Id"
        ' A Nothing or empty SectionType leaves all three sources unfiltered by section.
        If Not String.IsNullOrEmpty(SectionType) Then
            Text.Tipo_Sec = SectionType
            Other.SectionType = SectionType
            NumberFilter &= " AND TIPO_SEC = @Sec"
        End If
        For Each Field As CLS_DOC_GRL01 In CLS_DOC_GRL01.FindBy(Text)
            Fields.Add(New CLS_Template_Fields(Field))
        Next
        For Each Field As CLS_TemplateFieldInfo In (New CLS_DOC_CVE02 With {.ConnectionString = ConnectionString}).FindBy(Other)
            Fields.Add(New CLS_Template_Fields(Field))
        Next
        ' Both parameters are always supplied, even when the filter only uses @Id. A Nothing
        ' section is sent as an empty string so @Sec never carries a null.
        Dim Numbers As DataTable = (New CLS_BaseDataObject With {.ConnectionString = ConnectionString}).ExecuteDatatable("SELECT ID_NUMERO FROM BK_3_TMPL_NUM WHERE " & NumberFilter, {"@Id", "@Sec"}, {TemplateId, If(SectionType, String.Empty)})
        For Each Row As DataRow In Numbers.Rows
            ' Each ID_NUMERO row becomes its own CLS_Doc_Num03 field, added after every text and
            ' key field.
            Fields.Add(New CLS_Template_Fields(New CLS_Doc_Num03(CInt(Row("ID_NUMERO")))))
        Next
        Return Fields
    End Function

End Class
End Namespace
