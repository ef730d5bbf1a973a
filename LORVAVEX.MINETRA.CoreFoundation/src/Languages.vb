''' <summary>
''' Messages of the business layer that the first commit names but does not hold.
''' </summary>
Public NotInheritable Class Languages

    ''' <summary>{0}: the error's message.</summary>
    Public Const CLS_ERROR_INVOK_CONTRUCT_OBJECT As String = "No se pudo construir el objeto: {0}"
    ''' <summary>Followed by the failing method's name.</summary>
    Public Const CLS_METHOD_VIEW_1_A_B As String = "Error en el método "
    ''' <summary>Followed by the error's message.</summary>
    Public Const CLS_ERROR_LOADING_TEMPLATE_VIEW As String = " al cargar las vistas: "

End Class
