' Stand-in for DevExpress.XtraGrid (the DevExpress WinForms suite can't be had here): a grid column,
' the base of the project's CLS_DetailGridColumn, with the members that CLS_DetailGridColumn shadows
' and that keep a plain value: the data field the column binds to, its width and whether it is
' read-only.
Namespace DevExpress.XtraGrid.Columns
Public Class GridColumn
    Public Property FieldName As String = String.Empty
    Public Property Width As Integer
    Public Property [ReadOnly] As Boolean
End Class
End Namespace
