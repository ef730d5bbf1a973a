''' <summary>
''' Error messages of the field attachments' business class; those with {0} take the detail.
''' </summary>
Public NotInheritable Class MsgLocalizedError
    ''' <summary>
    ''' The text is filled with String.Format. The &lt;BR/&gt; is an HTML line break, so the detail
    ''' falls on its own line only where the message is shown as HTML. Being a Const, the text is
    ''' compiled into each caller, so a change takes effect only once callers are rebuilt.
    ''' </summary>
    Public Const CLS_FileAttachmentBAL_006 As String = "Ocurrió un error al guardar el archivo adjunto.<BR/>Detalles: {0}"
    ''' <summary>
    ''' Messages 007 to 016 have no placeholder and are shown as they stand.
    ''' </summary>
    Public Const CLS_FileAttachmentBAL_007 As String = "No se proporcionó la información del archivo adjunto."
    Public Const CLS_FileAttachmentBAL_008 As String = "El identificador del libro no es válido."
    Public Const CLS_FileAttachmentBAL_009 As String = "El tipo de archivo no puede estar vacío."
    Public Const CLS_FileAttachmentBAL_010 As String = "El nombre del campo no puede estar vacío."
    Public Const CLS_FileAttachmentBAL_011 As String = "El archivo no contiene información."
    Public Const CLS_FileAttachmentBAL_012 As String = "El nombre del archivo no puede estar vacío."
    Public Const CLS_FileAttachmentBAL_013 As String = "El tamaño del archivo no es válido."
    Public Const CLS_FileAttachmentBAL_014 As String = "El identificador del registro no es válido."
    Public Const CLS_FileAttachmentBAL_015 As String = "El tipo de sección no puede estar vacío."
    Public Const CLS_FileAttachmentBAL_016 As String = "Las iniciales del usuario no pueden estar vacías."
    ''' <summary>
    ''' Same shape as 006, but for loading instead of saving.
    ''' </summary>
    Public Const CLS_FileAttachmentBAL_017 As String = "Ocurrió un error al cargar el archivo adjunto.<BR/>Detalles: {0}"
    ''' <summary>
    ''' Messages 018 to 021 repeat the book, section, record and name checks of 008, 015, 014 and
    ''' 010, but say they concern the field.
    ''' </summary>
    Public Const CLS_FileAttachmentBAL_018 As String = "El identificador del libro del campo no es válido."
    Public Const CLS_FileAttachmentBAL_019 As String = "El tipo de sección del campo no puede estar vacío."
    Public Const CLS_FileAttachmentBAL_020 As String = "El identificador del registro del campo no es válido."
    Public Const CLS_FileAttachmentBAL_021 As String = "El nombre del campo a adjuntar no puede estar vacío."
End Class
