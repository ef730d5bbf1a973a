Namespace eBook.BusinessLayer
''' <summary>
''' Los libros que leen las validaciones de nómina: el de tipos de empleado y el de pagos.
''' </summary>
Public NotInheritable Class CLS_Book_Item

    Public Const ACC_EMP_TYPE_ID As String = "ACC_EMP_TYPE"
    Public Const PAY_BOOK_ID As String = "PAY_BOOK"

End Class
End Namespace
