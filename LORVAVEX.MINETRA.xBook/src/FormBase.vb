''' <summary>
''' Base de las validaciones de los formularios de medición: el libro con que trabaja el formulario
''' (cod_bok) y los documentos fijos que se leen de él.
''' </summary>
Public Class FormBase

    ''' <summary>
    ''' El Id del libro del formulario.
    ''' </summary>
    Public Shared cod_bok As Integer

    ''' <summary>
    ''' Los números de documento de configuración del libro (como el documento 1 que leen las demás
    ''' validaciones).
    ''' </summary>
    Public Enum enuBook_Document
        EDICAO_MEDICOES = 1
    End Enum

End Class
