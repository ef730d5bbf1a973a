Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
''' <summary>
''' The variables of each module, one Welravia_ModuleVariables row per module and variable name.
''' Columns from CLS_ModuleVariablesInfo.FieldName.
''' </summary>
Public Class CLS_ModuleVariablesDAL
    Inherits CLS_BaseDataObject

    Private Const Table As String = "Welravia_ModuleVariables"
    ''' <summary>
    ''' Update and Delete append this clause directly after the table name or SET list, so it starts
    ''' with a space, and it filters on only the two key parameters.
    ''' </summary>
    Private Const Key As String = " WHERE MODULE_NAME = @MODULE_NAME AND VAR_NAME = @VAR_NAME"

#Region "Methods"

    ''' <summary>
    ''' Returns the rows inserted. A variable without a creation date is dated now.
    ''' </summary>
    Public Function Insert(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
        ' Values fills all six parameters, so the column list here must stay in the same order as
        ' Names.
        Return ExecuteNonQuery("INSERT INTO " & Table & " (MODULE_NAME, VAR_NAME, VAR_DESC, VAR_TYPE, CREATE_DATE, VAR_MODE) VALUES (@MODULE_NAME, @VAR_NAME, @VAR_DESC, @VAR_TYPE, @CREATE_DATE, @VAR_MODE)",
                               Names, Values(ModuleVariablesInfo))
    End Function

    ''' <summary>
    ''' Returns the rows updated (the one of the same module and variable name).
    ''' </summary>
    Public Function Update(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
        ' CREATE_DATE is rewritten as well, so an Info whose CreateDate was never set overwrites
        ' the stored date with the current time.
        Return ExecuteNonQuery("UPDATE " & Table & " SET VAR_DESC = @VAR_DESC, VAR_TYPE = @VAR_TYPE, CREATE_DATE = @CREATE_DATE, VAR_MODE = @VAR_MODE" & Key,
                               Names, Values(ModuleVariablesInfo))
    End Function

    ''' <summary>
    ''' Returns 0 when no row has that module and variable name. The four non-key parameters are
    ''' passed but go unused.
    ''' </summary>
    Public Function Delete(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
        Return ExecuteNonQuery("DELETE FROM " & Table & Key, Names, Values(ModuleVariablesInfo))
    End Function

    ''' <summary>
    ''' The variables that match every property of Var that is given (module, variable name, type, mode).
    ''' </summary>
    Public Function findBy(ByVal Var As CLS_ModuleVariablesInfo) As CLS_ModuleVariablesInfo()
        Dim Filter As String = String.Empty
        Dim ParamNames As New List(Of String), ParamValues As New List(Of Object)
        For Each Criterion In {(CLS_ModuleVariablesInfo.FieldName.ModuleName, Var.ModuleName), (CLS_ModuleVariablesInfo.FieldName.VariableName, Var.VariableName),
                               (CLS_ModuleVariablesInfo.FieldName.Type, Var.Type), (CLS_ModuleVariablesInfo.FieldName.Mode, Var.Mode)}
            ' Null or empty properties add no condition, so a Var with all four blank returns
            ' every row.
            If Not String.IsNullOrEmpty(Criterion.Item2) Then
                ' The first condition given opens the clause with WHERE and each later one joins
                ' with AND. For example, only ModuleName and Mode set gives two conditions joined
                ' by one AND.
                Filter &= If(Filter = String.Empty, " WHERE ", " AND ") & Criterion.Item1 & " = @" & Criterion.Item1
                ' Each parameter is named after its column, so the FieldName values double as
                ' parameter names.
                ParamNames.Add("@" & Criterion.Item1) : ParamValues.Add(Criterion.Item2)
            End If
        Next
        Dim Rows As DataTable = ExecuteDatatable("SELECT * FROM " & Table & Filter & " ORDER BY MODULE_NAME, VAR_NAME", ParamNames.ToArray(), ParamValues.ToArray())
        ' Text columns go through ToString, so a NULL one comes back as an empty string rather
        ' than Nothing.
        Return Rows.Rows.Cast(Of DataRow).Select(Function(Row) New CLS_ModuleVariablesInfo With {
            .ModuleName = Row(CLS_ModuleVariablesInfo.FieldName.ModuleName).ToString,
            .VariableName = Row(CLS_ModuleVariablesInfo.FieldName.VariableName).ToString,
            .Description = Row(CLS_ModuleVariablesInfo.FieldName.Description).ToString,
            .Type = Row(CLS_ModuleVariablesInfo.FieldName.Type).ToString,
            .CreateDate = CDate(Row(CLS_ModuleVariablesInfo.FieldName.CreateDate)),
            .Mode = Row(CLS_ModuleVariablesInfo.FieldName.Mode).ToString}).ToArray()
    End Function

    ''' <summary>
    ''' Nothing is passed for both parameter arrays because this query takes no parameters.
    ''' </summary>
    Public Function GetSimpleHelpTable() As DataTable
        Return ExecuteDatatable("SELECT MODULE_NAME, VAR_NAME, VAR_DESC FROM " & Table & " ORDER BY MODULE_NAME, VAR_NAME", Nothing, Nothing)
    End Function

    ''' <summary>
    ''' The variables of one module, named by its option type.
    ''' </summary>
    Public Function GetSimpleHelpTable(ByVal OptionType As String) As DataTable
        ' A Nothing option type is sent as an empty string, so it matches only rows whose
        ' MODULE_NAME is empty.
        Return ExecuteDatatable("SELECT MODULE_NAME, VAR_NAME, VAR_DESC FROM " & Table & " WHERE MODULE_NAME = @MODULE_NAME ORDER BY VAR_NAME", {"@MODULE_NAME"}, {If(OptionType, String.Empty)})
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Position matters here. The entry at each index names the value at the same index returned by
    ''' Values.
    ''' </summary>
    Private Shared ReadOnly Names As String() = {"@MODULE_NAME", "@VAR_NAME", "@VAR_DESC", "@VAR_TYPE", "@CREATE_DATE", "@VAR_MODE"}

    Private Shared Function Values(ByVal Info As CLS_ModuleVariablesInfo) As Object()
        With Info
            ' Nothing text becomes an empty string. An unset date (Date.MinValue) becomes Now,
            ' read afresh on each call.
            Return {If(.ModuleName, String.Empty), If(.VariableName, String.Empty), If(.Description, String.Empty), If(.Type, String.Empty),
                    If(.CreateDate = Date.MinValue, Now, .CreateDate), If(.Mode, String.Empty)}
        End With
    End Function

#End Region

End Class
End Namespace
