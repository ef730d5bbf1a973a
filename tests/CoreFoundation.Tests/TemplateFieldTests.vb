Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports DAL = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects

' Template fields stored by type (DOC_GRL01, DOC_CVE02, BK_3_TMPL_NUM), their validation
' against numeric rules and the help dictionary (TAB_EST), duplicates in a book's table, and the filter
' rows of a template, through the SQL Server stand-in.
Public Class TemplateFieldTests

    ''' <summary>
    ''' Helper connection for inserting template, help and duplicate-test rows directly.
    ''' </summary>
    Private ReadOnly Data As New CLS_BaseDataObject()

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        Data.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
    End Sub

    ''' <summary>
    ''' Inserts an active template (ESTATUS "A") with a unique description and returns the id that
    ''' InsertRow reports.
    ''' </summary>
    Private Function NewTemplate() As Integer
        Return Data.InsertRow("CE01DOCS", {"DESC_DOC", "ESTATUS"}, {"PLANTILLA" & Guid.NewGuid().ToString("N").Substring(0, 10), "A"})
    End Function

    <Fact>
    Public Sub FieldsAreStoredByTypeLoadedListedAndDeleted()
        Dim TemplateId As Integer = NewTemplate()
        Dim Ids As New Dictionary(Of String, Integer)
        ' The last type is the literal "1". Loaded types come back uppercased, so "Texto" reads as
        ' "TEXTO" while "1" stays "1".
        For Each Type As String In {"Texto", "Fecha", "Clave", "1"}
            Dim Field As New CLS_Template_Fields With {.FieldName = "CAMPO_" & Type, .FieldType = Type, .SectionType = "E"c, .TemplateId = TemplateId,
                                                       .Description = "Campo " & Type, .Unique = True, .isMandatory = Type = "Clave"}
            ' Save returns the field's id. A field is reloaded by type and id together, because
            ' each type is stored in its own table.
            Ids(Type) = Field.Save()
            Dim Loaded As New CLS_Template_Fields(Type, Ids(Type))
            Assert.Equal(Ids(Type), Loaded.Id)
            Assert.Equal(Type.ToUpper, Loaded.FieldType)
            Assert.Equal("CAMPO_" & Type, Loaded.FieldName)
            Assert.True(Loaded.Unique)
            Assert.Equal(Type = "Clave", Loaded.isMandatory)
        Next
        Dim Listed As List(Of CLS_Template_Fields) = CLS_Template_Fields.GetFields(TemplateId)
        ' GetFields lists the template's fields of every type. Its order is not fixed, so the
        ' names are sorted before comparing.
        Assert.Equal({"CAMPO_1", "CAMPO_Clave", "CAMPO_Fecha", "CAMPO_Texto"}, Listed.Select(Function(f) f.FieldName).OrderBy(Function(n) n))
        ' Every field was saved with section "E", so asking for section "D" yields nothing.
        Assert.Empty(CLS_Template_Fields.GetFields(TemplateId, "D"))

        Dim Changed As New CLS_Template_Fields("Texto", Ids("Texto")) With {.Description = "Otro"}
        ' Saving a loaded field updates it in place and returns the same id.
        Assert.Equal(Ids("Texto"), Changed.Save())
        Assert.Equal("Otro", New CLS_Template_Fields("Texto", Ids("Texto")).Description)
        For Each Type As String In Ids.Keys
            Assert.True(New CLS_Template_Fields().Delete(Type, Ids(Type)))
            ' After Delete returns True, loading the same type and id gives an object whose Id is
            ' 0.
            Assert.Equal(0, New CLS_Template_Fields(Type, Ids(Type)).Id)
        Next
    End Sub

    <Fact>
    Public Sub NumberFieldsReachCLS_Doc_Num03WhoseHiddenSqlFailsHere()
        Dim Field As New CLS_Template_Fields With {.FieldName = "IMPORTE", .FieldType = "Numero", .SectionType = "E"c, .TemplateId = NewTemplate()}
        ' A Numero field is refused on save while it has no Letter.
        Assert.Contains("letra", Assert.Throws(Of Exception)(Sub() Field.Save()).Message)
        Field.Letter = CLS_Template_Fields.GetLetter(0)
        Assert.Contains("Error en Funcion Insert", Assert.Throws(Of Exception)(Sub() Field.Save()).Message)
        Assert.Contains("Error en Funcion FindBy", Assert.Throws(Of Exception)(Sub() CLS_Template_Fields.FindBy(New CLS_Template_Fields With {.FieldName = "IMPORTE"})).Message)
    End Sub

    <Fact>
    Public Sub DataIsValidByTypeRuleAndHelpDictionary()
        Dim Quantity As New CLS_Template_Fields With {.FieldType = "Numero", .Description = "Cantidad", .Validation = "1~10"}
        ' A "1~10" rule is an inclusive range, so 10 passes and 11 fails. A non-numeric value gets
        ' its own message before any rule is applied.
        Assert.Equal("", Quantity.dataIsValid("10"))
        Assert.Contains("entre 1 y 10", Quantity.dataIsValid("11"))
        Assert.Contains("solo acepta números", Quantity.dataIsValid("x"))
        ' A comma list accepts only the listed values: 4 passes, and 3 fails with a message
        ' quoting [2,4].
        Quantity.Validation = "2,4"
        Assert.Equal("", Quantity.dataIsValid("4"))
        Assert.Contains("[2,4]", Quantity.dataIsValid("3"))
        ' "<100" is an inclusive upper bound, so 100 would pass and 101 fails.
        Quantity.Validation = "<100"
        Assert.Equal("", Quantity.dataIsValid("5"))
        Assert.Contains("menor o igual 100", Quantity.dataIsValid("101"))
        ' ">10" is an inclusive lower bound, and the failure message is exactly this sentence.
        Quantity.Validation = ">10"
        Assert.Equal("", Quantity.dataIsValid("20"))
        Assert.Equal("El número debe ser mayor o igual 10", Quantity.dataIsValid("9"))
        Assert.Equal("La fecha no es válida.", New CLS_Template_Fields With {.FieldType = "Fecha"}.dataIsValid("31/02/x"))
        ' A mandatory text field treats a value of only spaces as missing.
        Assert.Contains("obligatorio", New CLS_Template_Fields With {.FieldType = "Texto", .isMandatory = True}.dataIsValid(" "))

        Dim Name As String = "AYUDA" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Data.InsertRow("CE01DOCS", {"DESC_DOC"}, {Name})
        ' The help entry draws its allowed values from CE01DOCS.DESC_DOC. Name was just inserted
        ' there, so it becomes a valid value.
        Dim HelpId As Integer = New DAL.CLS_HELP().Save(New CLS_TabEstInfo With {.Description = Name, .TableName = "CE01DOCS", .Field1 = "DESC_DOC"})
        Assert.Equal(HelpId, New DAL.CLS_HELP().FindBy(New CLS_TabEstInfo With {.Description = Name}).Single().Id)
        Dim Text As New CLS_Template_Fields With {.FieldType = "Texto", .HelpId = HelpId}
        Assert.Equal("", Text.dataIsValid(Name))
        ' A value not in the help entry's column fails, and the message names the entry's
        ' description.
        Assert.Contains("diccionario de datos (" & Name & ")", Text.dataIsValid(Name & "X"))
    End Sub

    <Fact>
    Public Sub DuplicateValueIsFoundInAnotherDocument()
        Dim Table As String = "DUP_" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Data.ExecuteNonQuery("CREATE TABLE " & Table & " (NUM_DOC INT, CODIGO NVARCHAR(20))", Nothing, Nothing)
        ' The doubled quote stores A'1, so the lookup below is checked with a value containing an
        ' apostrophe.
        Data.ExecuteNonQuery("INSERT INTO " & Table & " (NUM_DOC, CODIGO) VALUES (7, 'A''1')", Nothing, Nothing)
        Dim Field As New CLS_Template_Fields With {.FieldName = "CODIGO", .Unique = True}
        ' With no current document, the lookup returns the NUM_DOC of the row already holding the
        ' value, here 7.
        Assert.Equal(7, Field.LookforDuplicateData("", Table, "A'1"))
        ' When the current document is 7 itself, its own row is not a duplicate and the result is
        ' 0.
        Assert.Equal(0, Field.LookforDuplicateData("7", Table, "A'1"))
        Assert.Equal(0, Field.LookforDuplicateData("", Table, "B"))
        Field.Unique = False
        ' For a field not marked Unique the lookup returns 0 even though the value exists.
        Assert.Equal(0, Field.LookforDuplicateData("", Table, "A'1"))
    End Sub

    <Fact>
    Public Sub FilterRowsGoBetweenTheBusinessAndDataClasses()
        ' The data-layer row stores the environment variable as an Integer.
        Dim Row As New DAL.CLS_TemplateFilters_Detail With {.Id = 3, .FieldName = "CODIGO", .Operator = "=", .DefValue = "A", .Ask = True, .Obligatorio = True, .FieldHelpId = 9,
                                                           .EnvironmentVariable = CInt(CLS_EnvironmentVariables.eVariable.FechaActual)}
        ' Building the business row from the data row turns that Integer back into the eVariable
        ' enum.
        Dim Filter As New CLS_TemplateFilters_Detail(Row)
        Assert.Equal(CLS_EnvironmentVariables.eVariable.FechaActual, Filter.EnvironmentVariable)
        Dim GetContract As MethodInfo = GetType(CLS_TemplateFilters_Detail).GetMethod("GetContract", BindingFlags.NonPublic Or BindingFlags.Static)
        ' GetContract is private and shared, so it is reached by reflection. The Nothing element
        ' is dropped, leaving exactly one converted row.
        Dim Back As DAL.CLS_TemplateFilters_Detail = DirectCast(GetContract.Invoke(Nothing, {New CLS_TemplateFilters_Detail() {Nothing, Filter}}), DAL.CLS_TemplateFilters_Detail()).Single()
        ' Comparing everything as strings lets fields of different types sit in one array.
        Assert.Equal({"3", "CODIGO", "=", "A", "True", "True", "9", CStr(Row.EnvironmentVariable)},
                     {CStr(Back.Id), Back.FieldName, Back.Operator, Back.DefValue, CStr(Back.Ask), CStr(Back.Obligatorio), CStr(Back.FieldHelpId), CStr(Back.EnvironmentVariable)})
    End Sub

End Class
