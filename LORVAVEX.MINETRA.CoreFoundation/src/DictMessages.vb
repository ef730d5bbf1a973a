''' <summary>
''' Messages of the internal books' business classes; those with {0} take the detail.
''' </summary>
Public NotInheritable Class DictMessages
    ''' <summary>
    ''' Takes a single {0}, which the text fills as the book's identifier; shown without formatting,
    ''' the braces stay literal.
    ''' </summary>
    Public Const k_ERR_METHOD_NOT_FOUND As String = "No se encontró el libro {0}."
    ''' <summary>
    ''' The &lt;BR/&gt; tag breaks the line only where the text is rendered as HTML.
    ''' </summary>
    Public Const k_EXC_GETTING_BOOK_STRUCTURE As String = "Ocurrió un error al obtener la estructura del libro.<BR/>Detalles: {0}"
    Public Const k_EXC_WHILE_SAVING_USER_LAYOUT As String = "Ocurrió un error al guardar el layout del usuario.<BR/>Detalles: {0}"
    Public Const k_EXC_WHILE_SAVING_DEFAULT_LAYOUT As String = "Ocurrió un error al guardar el layout estándar.<BR/>Detalles: {0}"
    ''' <summary>
    ''' The only message here with no placeholder, so it needs no formatting.
    ''' </summary>
    Public Const k_EXC_INVALID_ENTITY_AS_PARAMETER As String = "El objeto de entidad no puede ser Nothing."
    Public Const k_EXC_WHILE_SAVING_ENTITY As String = "Ocurrió un error al guardar el registro.<BR/>Detalles: {0}"
End Class
