Namespace eBook.BusinessLayer
''' <summary>
''' One document of a book: its header row (dtEnc) and its detail lines (dtDet), which share the
''' header's RowId.
''' </summary>
Public Class CLS_Book_Document
    Inherits CLS_BaseDataObject

    Private ReadOnly _Book As EntityObjects.CLS_BookInfo

    Public Sub New(ByVal Book As EntityObjects.CLS_BookInfo)
        _Book = Book
    End Sub

    Public Property dtEnc As DataTable
    Public Property dtDet As DataTable

    ''' <summary>
    ''' Loads the document of this number; both tables are empty when the book does not hold it.
    ''' </summary>
    Public Sub SetNumDocto(ByVal NumDocto As Integer)
        Dim Header As String = eBOOK.DataLayer.CLS_MAESTRA.HeaderTableName(_Book)
        dtEnc = ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE NUM_DOC = @NumDoc", Header), {"@NumDoc"}, {NumDocto})
        dtDet = ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE RowId IN (SELECT RowId FROM [{1}] WHERE NUM_DOC = @NumDoc)",
                                               eBOOK.DataLayer.CLS_MAESTRA.DetailTableName(_Book), Header), {"@NumDoc"}, {NumDocto})
    End Sub

End Class
End Namespace
