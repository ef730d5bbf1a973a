' Configures one field of an OLAP cube. OLAPCubeId ties it to a cube by integer id, and the other
' properties set caption, width, format and area.
Namespace eBook.EntityObjects.InternalBooks

Public Class CLS_OLAPCubeFieldsCfgInfo

    ''' <summary>
    ''' Id uses num_doc, and the other keys match their property names apart from letter case.
    ''' </summary>
    Public Class FieldNames
        Public Const Id As String = "num_doc"

        Public Const OLAPCubeId As String = "OLAPCubeId"

        Public Const FieldName As String = "fieldname"

        Public Const Caption As String = "caption"

        Public Const Width As String = "width"

        Public Const formatString As String = "formatString"

        Public Const formatType As String = "formatType"

        Public Const area As String = "area"

    End Class

    Public Property Id As Integer

    Public Property OLAPCubeId As Integer

    Public Property FieldName As String = String.Empty

    Public Property Caption As String = String.Empty

    ''' <summary>
    ''' Starts at 112 unless set. The string properties start empty rather than Nothing.
    ''' </summary>
    Public Property Width As Integer = 112

    Public Property formatString As String = String.Empty

    Public Property formatType As Integer

    Public Property area As Integer
End Class

End Namespace
