' Holds an Id, Clave and Descripcion; nested FieldNames pairs each with a field string, Id with
' Num_Doc.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_TipoMovimientosInfo
    Public Property Id As Int32
    Public Property Clave As String
    Public Property Descripcion As String
    Public Class FieldNames
        Public Const Id As String = "Num_Doc"
        Public Const Clave As String = "Clave"
        Public Const Descripcion As String = "Descripcion"
    End Class
End Class
End Namespace
