' Holds a contact directory's settings as auto-properties, with the nested FieldName class giving
' a field name for each property. Id maps to "NUM_DOC", while every other constant equals its
' property name.
Namespace eBook.EntityObjects.InternalBooks
	Public Class CLS_ContactDirectoryConfigInfo
		Public Property Id() As Integer
		Public Property Code() As String
		Public Property Name() As String
		Public Property Description() As String
		Public Property BookId() As Integer
		Public Property IsPublic() As Boolean

		Public Class FieldName
			Public Const Id As String = "NUM_DOC"
			Public Const Code As String = "Code"
			Public Const Name As String = "Name"
			Public Const Description As String = "Description"
			Public Const BookId As String = "BookId"
			Public Const IsPublic As String = "IsPublic"
		End Class
	End Class
End Namespace
