Namespace eBook.BusinessLayer.DefaultBooks
''' <summary>
''' The clients' template: one header text field per column of CLS_ClientInfo but its key. The
''' suppliers' book (CLS_SupplierBAL) takes it too.
''' </summary>
Public Class Client

    Public Shared Function ClientsFieldCollection() As CLS_Template_Field_Collection
        Return EndUser.TextFieldCollection(GetType(EntityObjects.DefaultBooks.CLS_ClientInfo.FieldName))
    End Function

End Class
End Namespace
