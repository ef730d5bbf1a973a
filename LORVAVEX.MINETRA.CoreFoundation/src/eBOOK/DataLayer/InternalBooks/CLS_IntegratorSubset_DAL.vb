Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' The integrator's subsets, rows of the book eIntegratorSubset (NUM_DOC); columns named as
''' CLS_IntegratorSubset_Info.FieldNames.
''' </summary>
Public Class CLS_IntegratorSubset_DAL
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Resolved to a header table in GetSubsets, but handed as is to Functions.InsertinBook in
    ''' Insert.
    ''' </summary>
    Public Const BookName As String = "eIntegratorSubset"

    ''' <summary>
    ''' The subsets of an integrator configuration.
    ''' </summary>
    Public Function GetSubsets(ByVal ConfigurationKey As String) As List(Of CLS_IntegratorSubset_Info)
        ' The header table is looked up on every call, on a new CLS_MAESTRA bound to this object's
        ' ConnectionString.
        Dim HeaderTable As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        ' A null, empty or blank table name throws before any query, with the book name in
        ' NotHeaderInBook's {0}.
        If String.IsNullOrWhiteSpace(HeaderTable) Then Throw New Exception(String.Format(VariablesExcepciones.NotHeaderInBook, BookName))

        ' Sorted by Id, with a Nothing key sent as an empty string. Id goes through CInt, so a
        ' NULL Id throws. The other three columns go through ToString and never yield Nothing. No
        ' match gives an empty list.
        Return (From Row As DataRow In ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE {1} = @Key ORDER BY {2}", HeaderTable, CLS_IntegratorSubset_Info.FieldNames.ConfigurationKey,
                                                                      CLS_IntegratorSubset_Info.FieldNames.Id), {"@Key"}, {If(ConfigurationKey, String.Empty)}).Rows
                Select New CLS_IntegratorSubset_Info With {.Id = CInt(Row(CLS_IntegratorSubset_Info.FieldNames.Id)), .ConfigurationKey = Row(CLS_IntegratorSubset_Info.FieldNames.ConfigurationKey).ToString,
                    .SubsetKey = Row(CLS_IntegratorSubset_Info.FieldNames.SubsetKey).ToString, .SubsetName = Row(CLS_IntegratorSubset_Info.FieldNames.SubsetName).ToString}).ToList()
    End Function

    ''' <summary>
    ''' Adds a subset to its integrator configuration; returns its Id.
    ''' </summary>
    Public Function Insert(ByVal Subset As CLS_IntegratorSubset_Info) As Integer
        ' Skips the header-table check above and leaves the write to Functions.InsertinBook,
        ' passing the book name, three field values, Nothing and the connection string. The two
        ' keys are typed Clave and the name Texto. The new Id is returned but not stored in
        ' Subset.
        Return Functions.InsertinBook(BookName, New List(Of Common.DataLayer.CLS_FieldValues) From {
            New Common.DataLayer.CLS_FieldValues(CLS_IntegratorSubset_Info.FieldNames.ConfigurationKey, Subset.ConfigurationKey, ModEnums.FieldType.Clave),
            New Common.DataLayer.CLS_FieldValues(CLS_IntegratorSubset_Info.FieldNames.SubsetKey, Subset.SubsetKey, ModEnums.FieldType.Clave),
            New Common.DataLayer.CLS_FieldValues(CLS_IntegratorSubset_Info.FieldNames.SubsetName, Subset.SubsetName, ModEnums.FieldType.Texto)}, Nothing, ConnectionString)
    End Function

End Class
End Namespace
