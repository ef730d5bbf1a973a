' A grid link column that keeps the template field passed to its constructor.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Namespace eBook.Controls
Public Class CLS_FieldLinkColumn
	Inherits DataGridViewLinkColumn

	Public Sub New(ByVal pField As CLS_Template_Fields)
		Field = pField
	End Sub

	''' <summary>
	''' Publicly settable, so it can be replaced after the column is created.
	''' </summary>
	Public Property Field As CLS_Template_Fields
End Class
End Namespace
