Namespace eBook.BusinessLayer
''' <summary>
''' One column of a virtual book's source: its name in the book and in the source, its type, and
''' whether it is a key column or imported.
''' </summary>
Public Class CLS_VirtualBookField
    Public Property ColumnName As String = String.Empty
    Public Property OriginalColumn As String = String.Empty
    Public Property ColumnType As CLS_Template_Fields.eFieldTypes
    Public Property IsKeyColumn As Boolean
    Public Property IncludeColumn As Boolean
    Public Property TemplateId As Integer
    Public Property LastFileName As String = String.Empty
    Public Property LastImportDate As Date
End Class
End Namespace
