Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' The subsets' configurations, rows of the book eSubset (NUM_DOC); columns named as
''' CLS_SubsetInfo's properties.
''' </summary>
Public Class CLS_SubSet_DAL
    Inherits CLS_BaseDataObject

    Public Const BookName As String = "eSubset"

#Region "Variables"
    Private Shared ReadOnly Properties As String() = {"Code", "Title", "SourceType", "SourceId", "AllowEdit", "AllowNew", "DisplayEmailButton", "DisplayExcelButton", "DisplayPreviewButton"}
#End Region

#Region "Métodos"
    ''' <summary>
    ''' The subsets whose columns equal every property that differs from a new subset's.
    ''' </summary>
    Public Function FindBy(ByVal Subset As CLS_SubsetInfo) As List(Of CLS_SubsetInfo)
        Dim AllProperties As String() = Properties.Concat({"Id"}).ToArray()
        Dim AllColumns As String() = Properties.Concat({"NUM_DOC"}).ToArray()
        Return CLS_FieldRows.FindAll(Me, HeaderTable(), Subset, AllProperties, AllColumns)
    End Function

    ''' <summary>
    ''' Adds a subset; returns its Id.
    ''' </summary>
    Public Function Save(ByVal Subset As CLS_SubsetInfo) As Integer
        Subset.Id = CLS_FieldRows.Insert(Me, HeaderTable(), Subset, Properties, Properties)
        Return Subset.Id
    End Function
#End Region

#Region "Privados"
    Private Function HeaderTable() As String
        Dim Table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        If String.IsNullOrWhiteSpace(Table) Then Throw New Exception(String.Format(VariablesExcepciones.NotHeaderInBook, BookName))
        Return "[" & Table & "]"
    End Function
#End Region

End Class
End Namespace
