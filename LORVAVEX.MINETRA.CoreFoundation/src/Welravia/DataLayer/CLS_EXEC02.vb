Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
''' <summary>
''' The option types (EXEC02): name, path and icon of each. Columns from CLS_OptionTypeInfo.FieldName.
''' </summary>
Public Class CLS_EXEC02
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Every read appends its WHERE or ORDER BY clause to this text, so it must end with the table
    ''' name and no clause.
    ''' </summary>
    Private Const SelectAll As String = "SELECT Id, tipo02, ruta02, icon02 FROM EXEC02"

#Region "Constructor"

    Public Sub New()
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub

#End Region

#Region "Methods"

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_OptionTypeInfo
        ' Returns Nothing when no row matches; if several rows match, only the first is kept.
        Return GetOptionTypes(ExecuteDatatable(SelectAll & " WHERE Id = @Id", {"@Id"}, {Id})).FirstOrDefault()
    End Function

    Public Function GetEntityObject(ByVal OptionType As String) As CLS_OptionTypeInfo
        ' A Nothing name is sent as empty text, so it matches only rows whose tipo02 is empty.
        Return GetOptionTypes(ExecuteDatatable(SelectAll & " WHERE tipo02 = @Tipo", {"@Tipo"}, {If(OptionType, String.Empty)})).FirstOrDefault()
    End Function

    ''' <summary>
    ''' 0 when no option type has that name.
    ''' </summary>
    Public Function GetId(ByVal OptionType As String) As Integer
        Dim Info As CLS_OptionTypeInfo = GetEntityObject(OptionType)
        Return If(Info Is Nothing, 0, Info.Id)
    End Function

    Public Function GetOptionTypeTable() As DataTable
        ' Gives the raw rows sorted by name instead of entity objects, with no parameters bound.
        Return ExecuteDatatable(SelectAll & " ORDER BY tipo02", Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Returns the new option type's id.
    ''' </summary>
    Public Function Insert(ByVal OptionTypeInfo As CLS_OptionTypeInfo) As Integer
        With OptionTypeInfo
            ' Column and value arrays pair by position, so their order must match; Id is left out
            ' of both.
            Return InsertRow("EXEC02", {"tipo02", "ruta02", "icon02"}, {.OptionType, .Path, .Icon})
        End With
    End Function

    ''' <summary>
    ''' Returns the rows updated.
    ''' </summary>
    Public Function Update(ByVal OptionTypeInfo As CLS_OptionTypeInfo) As Integer
        With OptionTypeInfo
            ' Id only selects the row and is never written.
            Return UpdateRow("EXEC02", "Id", .Id, {"tipo02", "ruta02", "icon02"}, {.OptionType, .Path, .Icon})
        End With
    End Function

    ''' <summary>
    ''' The option types that match every text of ExeConfig that is not empty.
    ''' </summary>
    Public Function FindBy(ByVal ExeConfig As CLS_OptionTypeInfo) As List(Of CLS_OptionTypeInfo)
        Dim Filter As String = String.Empty
        Dim ParamNames As New List(Of String), ParamValues As New List(Of Object)
        ' For example, OptionType "A", Path empty and Icon "x" build " WHERE tipo02 = @tipo02 AND
        ' icon02 = @icon02" with those two parameters. When all three are empty or Nothing, Filter
        ' stays empty and every row comes back. ExeConfig itself must not be Nothing.
        For Each Criterion In {("tipo02", ExeConfig.OptionType), ("ruta02", ExeConfig.Path), ("icon02", ExeConfig.Icon)}
            If Not String.IsNullOrEmpty(Criterion.Item2) Then
                Filter &= If(Filter = String.Empty, " WHERE ", " AND ") & Criterion.Item1 & " = @" & Criterion.Item1
                ParamNames.Add("@" & Criterion.Item1) : ParamValues.Add(Criterion.Item2)
            End If
        Next
        Return GetOptionTypes(ExecuteDatatable(SelectAll & Filter & " ORDER BY tipo02", ParamNames.ToArray(), ParamValues.ToArray()))
    End Function

#End Region

#Region "Private Methods"

    Private Function GetOptionTypes(ByVal Table As DataTable) As List(Of CLS_OptionTypeInfo)
        ' ToString turns a DBNull text column into empty text, but CInt on a DBNull Id throws.
        Return Table.Rows.Cast(Of DataRow).Select(Function(Row) New CLS_OptionTypeInfo With {
            .Id = CInt(Row(CLS_OptionTypeInfo.FieldName.Id)),
            .OptionType = Row(CLS_OptionTypeInfo.FieldName.Name).ToString,
            .Path = Row(CLS_OptionTypeInfo.FieldName.Path).ToString,
            .Icon = Row(CLS_OptionTypeInfo.FieldName.IconPath).ToString}).ToList()
    End Function

#End Region

End Class
End Namespace
