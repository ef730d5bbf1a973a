Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' The DOC_CVE02 storage of template fields (CLS_TemplateFieldInfo, one column per property).
''' </summary>
Public Class CLS_DOC_CVE02
    Inherits CLS_BaseDataObject

#Region "Variables"
    Private Const Table As String = "DOC_CVE02"
    Private Shared ReadOnly Columns As String() = {"TemplateId", "SectionType", "FieldName", "FieldType", "Description", "HelpId", "BindingField",
        "BindingTable", "FilterField", "ParentField", "BaseField", "Coord_X", "Coord_Y", "Width", "TabIndex", "PageIndex", "DefaultValue",
        "Documentation", "AutomaticSpecialFunction", "SpecialFunction", "SpecialValidation", "IsKeyField", "IsMandatory", "Hide", "IsPassword",
        "PasswordTable", "Definitive", "ReadOnly", "Unique", "WebService", "ActualizaChecka", "EnvironmentVariable", "DisplayFormat",
        "FunctionInParameters", "FunctionOutParameters"}
#End Region

#Region "Métodos"
    ''' <summary>
    ''' The field of this Id; a field with Id 0 when it is not there.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_TemplateFieldInfo
        Return If(FindBy(New CLS_TemplateFieldInfo With {.Id = Id}).FirstOrDefault(), New CLS_TemplateFieldInfo)
    End Function

    ''' <summary>
    ''' Stores the field as a new row; returns its Id.
    ''' </summary>
    Public Function Insert(ByVal Field As CLS_TemplateFieldInfo) As Integer
        Field.Id = CLS_FieldRows.Insert(Me, Table, Field, Columns, Columns)
        Return Field.Id
    End Function

    ''' <summary>
    ''' Rewrites the row of the field's Id; returns the Id.
    ''' </summary>
    Public Function Update(ByVal Field As CLS_TemplateFieldInfo) As Integer
        CLS_FieldRows.Update(Me, Table, "Id", Field.Id, Field, Columns, Columns)
        Return Field.Id
    End Function

    Public Function Delete(ByVal Id As Integer) As Integer
        Return ExecuteNonQuery("DELETE FROM " & Table & " WHERE Id = @Id", {"@Id"}, {Id})
    End Function

    ''' <summary>
    ''' The fields whose values equal every property of Field that a new CLS_TemplateFieldInfo does not
    ''' have (its Id too).
    ''' </summary>
    Public Function FindBy(ByVal Field As CLS_TemplateFieldInfo) As List(Of CLS_TemplateFieldInfo)
        Dim AllColumns As String() = Columns.Concat({"Id"}).ToArray()
        Return CLS_FieldRows.FindAll(Me, Table, Field, AllColumns, AllColumns)
    End Function

    ''' <summary>
    ''' A script that stores the field in its template, section and name unless it is there.
    ''' </summary>
    Public Function GetInsertScript(ByVal Field As CLS_TemplateFieldInfo) As String
        Return CLS_FieldRows.InsertScript(Table, Field, Columns, Key(Field))
    End Function

    ''' <summary>
    ''' A script that rewrites the field of this template, section and name (case aside). byCheckaModule
    ''' changes nothing here.
    ''' </summary>
    Public Function GetUpdateScript(ByVal Field As CLS_TemplateFieldInfo, Optional ByVal byCheckaModule As Boolean = False) As String
        Return CLS_FieldRows.UpdateScript(Table, Field, Columns, Key(Field))
    End Function

    Private Shared Function Key(ByVal Field As CLS_TemplateFieldInfo) As String
        Return String.Format("[TemplateId] = {0} AND [SectionType] = {1} AND UPPER([FieldName]) = UPPER({2})", Field.TemplateId, CLS_FieldRows.Literal(Field.SectionType), CLS_FieldRows.Literal(Field.FieldName))
    End Function
#End Region

End Class
End Namespace
