Namespace eBOOK.DataLayer
''' <summary>
''' SQL templates of the internal books' reads and listings. {0} is the header table; the other
''' places are the values or column names that each caller formats in.
''' </summary>
Public NotInheritable Class VariablesDeReporteria

    ''' <summary>The row of an id: {1}.</summary>
    Public Const SelectFrom_w As String = "SELECT * FROM {0} WHERE " & VariablesInternalBooks.Field.Id & " = {1}"
    ''' <summary>The row of a key: {1}, quotes already doubled.</summary>
    Public Const SelectFrom_u As String = "SELECT * FROM {0} WHERE " & VariablesInternalBooks.Field.Clave & " = '{1}'"
    ''' <summary>The id of a key: {1}, quotes already doubled.</summary>
    Public Const SelectFrom_u_eq_S As String = "SELECT " & VariablesInternalBooks.Field.Id & " FROM {0} WHERE " & VariablesInternalBooks.Field.Clave & " = '{1}'"

    ''' <summary>A listing's first column, {0}.</summary>
    Public Const SelectSinGenerico_Alias As String = "SELECT {0} AS [Id]"
    ''' <summary>A listing's key {0}, name {1} and description {2}.</summary>
    Public Const InnerJoinDosCampos_3_Alias As String = ", {0} AS [Clave], {1} AS [Nombre], {2} AS [Descripcion]"
    Public Const Plantilla_FROM_NombreTabla_INNER As String = "FROM {0}"
    Public Const ORDER_BY As String = "ORDER BY {0}"

End Class
End Namespace
