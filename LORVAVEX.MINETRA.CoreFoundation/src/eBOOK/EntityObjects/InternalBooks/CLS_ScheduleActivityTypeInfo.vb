Namespace eBook.EntityObjects.InternalBooks
    ''' <summary>
    ''' One calendar activity type, made of a numeric id and a display name. Name starts as
    ''' String.Empty, never Nothing.
    ''' </summary>
    Public Class CLS_ScheduleActivityTypeInfo
        ''' <summary>
        ''' Id del tipo de actividad de agenda
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Id() As Integer

        ''' <summary>
        ''' Nombre del tipo de actividad
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Name() As String = String.Empty

        ''' <summary>
        ''' Column names for the properties. The id is stored in "NUM_DOC" and the name in
        ''' "DescrTipo", so queries must use these constants and not the property names.
        ''' </summary>
        Public Class FieldName

            ''' <summary>
            ''' Nombre de la columna para la propiedad ID en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Id As String = "NUM_DOC"

            ''' <summary>
            ''' Nombre de la columna para la propiedad Name en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Name As String = "DescrTipo"


        End Class
    End Class
End Namespace
