Namespace eBOOK.BusinessLayer
''' <summary>
''' A template: the description of a book's fields (CE01DOCS, through the data layer's CLS_Template).
''' A new template is active (Status "A") with no fields.
''' </summary>
Public Class CLS_Template

#Region "Propiedades"
    Public Property Id As Integer
    Public Property Description As String = String.Empty
    Public Property Version As String = String.Empty
    Public Property Fields As New CLS_Template_Field_Collection
    Public Property BookId As Integer
    Public Property CommonTemplate As Integer
    Public Property LastModification As String = String.Empty
    Public Property LastPassword As String = String.Empty
    Public Property ParentTemplate As Integer
    Public Property PnlHeight As Integer
    Public Property Status As String = "A"
#End Region

End Class
End Namespace
