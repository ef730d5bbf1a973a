Namespace eBOOK.BusinessLayer
''' <summary>
''' What CLS_Book needs to create a book: the book, its template, and who asks for it (the
''' assembly and a name or text of the caller's).
''' </summary>
Public Class CLS_BookStructure

    Public Sub New(ByVal AssemblyName As String, ByVal Book As EntityObjects.CLS_BookInfo, ByVal Name As String, ByVal Template As CLS_Template)
        Me.AssemblyName = AssemblyName
        Me.Book = Book
        Me.Name = Name
        Me.Template = Template
    End Sub

    Public ReadOnly Property AssemblyName As String
    Public ReadOnly Property Book As EntityObjects.CLS_BookInfo
    Public ReadOnly Property Name As String
    Public ReadOnly Property Template As CLS_Template

End Class
End Namespace
