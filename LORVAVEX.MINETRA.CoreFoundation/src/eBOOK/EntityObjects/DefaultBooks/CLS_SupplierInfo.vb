Namespace eBOOK.EntityObjects.DefaultBooks

    ''' <summary>
    ''' A supplier, a row of the book eSupplier: a partner with the data of a client (the book's
    ''' template is the clients' one), columns as CLS_ClientInfo.FieldName.
    ''' </summary>
    Public Class CLS_SupplierInfo
        Inherits CLS_ClientInfo
    End Class

End Namespace
