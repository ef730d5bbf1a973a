' Describes a visual menu with its image bytes and its list of CLS_MenuVisualBotonInfo buttons.
' FieldName has keys only for the scalar values.
Namespace eBook.EntityObjects.InternalBooks

Public Class CLS_MenuVisualInfo

    Public Class FieldName
        Public Const Id As String = "NUM_DOC"

        Public Const Clave As String = "Clave"

        Public Const Nombre As String = "Nombre"

        Public Const Descripcion As String = "Descripcion"

        Public Const NombreImagen As String = "NombreImagen"
    End Class

    Public Property Id As Integer

    Public Property Clave As String

    Public Property Nombre As String

    Public Property Descripcion As String

    Public Property NombreImagen As String

    Public Property Imagen As Byte()

    ''' <summary>
    ''' Not initialized, so it stays Nothing until a caller assigns a list.
    ''' </summary>
    Public Property Botones As List(Of CLS_MenuVisualBotonInfo)
End Class

End Namespace
