Namespace eBook.EntityObjects.InternalBooks
''' <summary>
''' A subset (subconjunto): a view of the rows of a source, with the actions and buttons it offers.
''' Columns named as its properties, but Id (NUM_DOC).
''' </summary>
Public Class CLS_SubsetInfo
    ''' <summary>
    ''' TABESTINFO: the rows of the book given by SourceId.
    ''' </summary>
    Public Enum eSubSetSourceType
        TABESTINFO = 0
    End Enum

    Public Property Id As Integer
    Public Property Code As String
    Public Property Title As String
    Public Property SourceType As eSubSetSourceType
    Public Property SourceId As Integer
    Public Property AllowEdit As Boolean
    Public Property AllowNew As Boolean
    Public Property DisplayEmailButton As Boolean
    Public Property DisplayExcelButton As Boolean
    Public Property DisplayPreviewButton As Boolean
End Class
End Namespace
