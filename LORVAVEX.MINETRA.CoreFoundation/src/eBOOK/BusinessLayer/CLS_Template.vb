Namespace eBOOK.BusinessLayer
''' <summary>
''' A template: the description of a book's fields (CE01DOCS, through the data layer's CLS_Template).
''' A new template is active (Status "A") with no fields.
''' </summary>
Public Class CLS_Template

#Region "Propiedades"
    Public Property Id As Integer
    Public Property Description As String = String.Empty
    Public Property Version As String = String.Empty
    Public Property Fields As New CLS_Template_Field_Collection
    Public Property BookId As Integer
    Public Property CommonTemplate As Integer
    Public Property LastModification As String = String.Empty
    Public Property LastPassword As String = String.Empty
    Public Property ParentTemplate As Integer
    Public Property PnlHeight As Integer
    Public Property Status As String = "A"
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Stores the template on that database and returns its Id: the CE01DOCS row of this Id, or else
    ''' the active template (view, for a CLS_View) of this Description, takes these values, or a new
    ''' row is inserted; a CLS_View's row is a view (TIPO_DOC DataLayer.CLS_VIEW.TIPO_VISTA). Then
    ''' the data layer's VerifyTemplateFields runs the fields' scripts. FieldNotCreated tells that
    ''' they failed (the data layer keeps the script in VerifyTemplateFields.sql).
    ''' </summary>
    Public Function VerifyTemplateStruct(ByVal ConnectionString As String, ByRef FieldNotCreated As Boolean) As Integer
        Return VerifyStruct(ConnectionString, FieldNotCreated, Nothing)
    End Function

    ''' <summary>
    ''' As above; byCheckaModule goes on to the fields' update scripts.
    ''' </summary>
    Public Function VerifyTemplateStruct(ByVal ConnectionString As String, ByRef FieldNotCreated As Boolean, ByVal byCheckaModule As Boolean) As Integer
        Return VerifyStruct(ConnectionString, FieldNotCreated, byCheckaModule)
    End Function

    Private Function VerifyStruct(ByVal ConnectionString As String, ByRef FieldNotCreated As Boolean, ByVal byCheckaModule As Boolean?) As Integer
        Dim Header As New DataLayer.CLS_Template With {.ConnectionString = ConnectionString, .Cve_Doc = Id, .Desc_Doc = Description, .Version = Version,
            .Cve_Bloq = BookId, .Common_Template = CommonTemplate, .Ult_Acc = LastModification, .Ult_Pasw = LastPassword, .PlantillaPadre = ParentTemplate,
            .Alto_Pnlenc = PnlHeight, .Estatus = CChar(Status), .Tipo_Doc = If(TypeOf Me Is CLS_View, DataLayer.CLS_VIEW.TIPO_VISTA, 0)}
        If Header.Cve_Doc = 0 Then Header.Cve_Doc = Header.GetCveDoc(Description)
        Id = Header.Save()
        Dim FieldData As New ArrayList
        For Each Field As CLS_Template_Fields In Fields
            Field.TemplateId = Id
            FieldData.Add(Field.InitialiceDataType())
        Next
        FieldNotCreated = False
        Try
            If byCheckaModule.HasValue Then Header.VerifyTemplateFields(ConnectionString, FieldData, byCheckaModule.Value) Else Header.VerifyTemplateFields(ConnectionString, FieldData)
        Catch
            FieldNotCreated = True
        End Try
        Return Id
    End Function
#End Region

End Class
End Namespace
