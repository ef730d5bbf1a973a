Namespace eBOOK.DataLayer
''' <summary>
''' A text, date, key or yes/no field of a template: one DOC_GRL01 row, whose columns are named as
''' the properties. F_Obs tells the four types apart; the yes/no flags hold My.Resources.Ltr_YesPhrase
''' or Ltr_NoPhrase as CLS_Template_Fields writes them.
''' </summary>
Public Class CLS_DOC_GRL01
    Inherits CLS_BaseTemplateField

#Region "Variables"
    Private Const Table As String = "DOC_GRL01"
    Private Shared ReadOnly Columns As String() = {"Cve_Doc", "Nombre", "Tipo_Sec", "DefValue", "Unico", "DisplayFormat", "EnvironmentVariable",
        "FunctionInParameters", "FunctionOutParameters", "Dato_Gen", "C_Dato", "O_Dato", "F_Obs", "Longitud", "Coord_X", "Coord_Y", "Idx_Tab",
        "Width", "Nom_Col", "Cmp_Padre", "Cmp_Filtro", "Plantilla", "Cmp_Binding", "Llave", "Tab_Bng", "Oculto", "ActualizaChecka", "Multiple",
        "SoloLectura", "CmpBase", "Rel_Def", "Documentacion", "ValidacionEsp", "FuncionEsp", "FuncionAutomatica", "Page_Index", "HourType",
        "Multilinea", "Field_is_Email"}
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' The database of Delete, FindBy and New(Id); the system database unless set.
    ''' </summary>
    Public Property ConnectionString As String = New CLS_BaseDataObject().ConnectionString
    Public Property Id_Dato01 As Integer
    Public Property Dato_Gen As String = String.Empty
    Public Property C_Dato As Integer
    Public Property O_Dato As String = String.Empty
    Public Property F_Obs As Char
    Public Property Longitud As Integer
    Public Property Coord_X As Integer
    Public Property Coord_Y As Integer
    Public Property Idx_Tab As Integer
    Public Property Width As Integer
    Public Property Nom_Col As String = String.Empty
    Public Property Cmp_Padre As String = String.Empty
    Public Property Cmp_Filtro As String = String.Empty
    Public Property Plantilla As Integer
    Public Property Cmp_Binding As String = String.Empty
    Public Property Llave As String = String.Empty
    Public Property Tab_Bng As Integer
    Public Property Oculto As String = String.Empty
    Public Property ActualizaChecka As String = String.Empty
    Public Property Multiple As String = String.Empty
    Public Property SoloLectura As String = String.Empty
    Public Property CmpBase As Char
    Public Property Rel_Def As String = String.Empty
    Public Property Documentacion As String = String.Empty
    Public Property ValidacionEsp As String = String.Empty
    Public Property FuncionEsp As String = String.Empty
    Public Property FuncionAutomatica As String = String.Empty
    Public Property Page_Index As Integer
    Public Property HourType As Boolean
    Public Property Multilinea As Boolean
    Public Property Field_is_Email As Integer
#End Region

#Region "Constructores"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the field of this Id; an Id that is not there leaves Id_Dato01 at 0.
    ''' </summary>
    Public Sub New(ByVal Id As Integer)
        Dim Rows As DataTable = Db(ConnectionString).ExecuteDatatable("SELECT * FROM " & Table & " WHERE Id_Dato01 = @Id", {"@Id"}, {Id})
        If Rows.Rows.Count > 0 Then Load(Rows.Rows(0))
    End Sub
#End Region

#Region "Métodos"
    Private Shared Function Db(ByVal ConnectionString As String) As CLS_BaseDataObject
        Return New CLS_BaseDataObject With {.ConnectionString = ConnectionString}
    End Function

    Private Sub Load(ByVal Row As DataRow)
        Id_Dato01 = CInt(Row("Id_Dato01"))
        CLS_FieldRows.Load(Me, Row, Columns, Columns)
    End Sub

    ''' <summary>
    ''' Stores the field as a new row; returns its Id.
    ''' </summary>
    Public Function Insert(ByVal ConnString As String) As Integer
        Id_Dato01 = CLS_FieldRows.Insert(Db(ConnString), Table, Me, Columns, Columns)
        Return Id_Dato01
    End Function

    ''' <summary>
    ''' Rewrites the row of this Id_Dato01; returns the Id.
    ''' </summary>
    Public Function Update(ByVal ConnString As String) As Integer
        CLS_FieldRows.Update(Db(ConnString), Table, "Id_Dato01", Id_Dato01, Me, Columns, Columns)
        Return Id_Dato01
    End Function

    Public Function Delete() As Integer
        Return Db(ConnectionString).ExecuteNonQuery("DELETE FROM " & Table & " WHERE Id_Dato01 = @Id", {"@Id"}, {Id_Dato01})
    End Function

    ''' <summary>
    ''' The fields whose values equal every property of Texto that a new object does not have (its
    ''' Id_Dato01 too), read from Texto's ConnectionString.
    ''' </summary>
    Public Shared Function FindBy(ByVal Texto As CLS_DOC_GRL01) As CLS_DOC_GRL01()
        Dim Rows As DataTable = CLS_FieldRows.Find(Db(Texto.ConnectionString), Table, Texto, New CLS_DOC_GRL01, Columns.Concat({"Id_Dato01"}).ToArray(), Columns.Concat({"Id_Dato01"}).ToArray())
        Return Rows.Rows.Cast(Of DataRow).Select(Function(Row)
                                                      Dim Field As New CLS_DOC_GRL01 With {.ConnectionString = Texto.ConnectionString}
                                                      Field.Load(Row)
                                                      Return Field
                                                  End Function).ToArray()
    End Function

    ''' <summary>
    ''' A script that stores the field in its template (Cve_Doc), section and name unless it is there.
    ''' </summary>
    Public Function GetInsertScript() As String
        Return CLS_FieldRows.InsertScript(Table, Me, Columns, Key(Cve_Doc, Tipo_Sec, Nombre))
    End Function

    ''' <summary>
    ''' A script that rewrites the field of this template, section and name (case aside) with these
    ''' values. byCheckaModule changes nothing here.
    ''' </summary>
    Public Function GetUpdateScript(ByVal TemplateId As Integer, ByVal SectionType As String, ByVal FieldName As String, Optional ByVal byCheckaModule As Boolean = False) As String
        Return CLS_FieldRows.UpdateScript(Table, Me, Columns, Key(TemplateId, SectionType, FieldName))
    End Function

    Private Shared Function Key(ByVal TemplateId As Integer, ByVal SectionType As String, ByVal FieldName As String) As String
        Return String.Format("[Cve_Doc] = {0} AND [Tipo_Sec] = {1} AND UPPER([Nombre]) = UPPER({2})", TemplateId, CLS_FieldRows.Literal(SectionType), CLS_FieldRows.Literal(FieldName))
    End Function
#End Region

End Class
End Namespace
