' Holds a record with its own Id plus IdUsuario, Iniciales, Nombre and IdGrupo; nested FieldName
' pairs each with a field string, Id with NUM_DOC.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_UsuariosFirmantesInfo

    ''' <summary>
    ''' The record's own key, separate from IdUsuario.
    ''' </summary>
    Public Property Id As Int32

    Public Property IdUsuario As Int32

    Public Property Iniciales As String

    Public Property Nombre As String

    Public Property IdGrupo As Int32
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const IdUsuario As String = "IdUsuario"
        Public Const Iniciales As String = "Iniciales"
        Public Const Nombre As String = "Nombre"
        Public Const IdGrupo As String = "IdGrupo"
    End Class

End Class
End Namespace
