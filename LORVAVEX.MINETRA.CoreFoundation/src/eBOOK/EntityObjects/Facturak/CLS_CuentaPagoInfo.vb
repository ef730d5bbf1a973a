' Plain record for an account entry (key, description and ledger account text), plus nested
' constants naming the field each property is stored under.
Namespace eBook.EntityObjects.Facturak

    Public Class CLS_CuentaPagoInfo

        Public Property Id() As Integer

        Public Property Clave() As String

        Public Property Descripcion() As String

        Public Property CuentaContable() As String

        Public Class FieldName
            ''' <summary>
            ''' Id is stored as NUM_DOC; the other names match their properties.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Descripcion As String = "Descripcion"
            Public Const CuentaContable As String = "CuentaContable"
        End Class

    End Class

End Namespace
