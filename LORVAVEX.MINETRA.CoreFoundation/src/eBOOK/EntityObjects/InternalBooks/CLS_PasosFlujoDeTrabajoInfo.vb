' Describes one step of a workflow cycle. It holds the step's key, texts and position, whether a
' document may be imported, whether the step digitizes for signing, and its rules as text.
Namespace eBook.EntityObjects.InternalBooks

Public Class CLS_PasosFlujoDeTrabajoInfo

    Public Class FieldNames
        Public Const Id As String = "Num_Doc"

        Public Const IdCiclo As String = "IdCiclo"

        Public Const ClavePaso As String = "ClavePaso"

        Public Const Nombre As String = "Nombre"

        Public Const Descripcion As String = "Descripcion"

        Public Const OrdenDelPaso As String = "OrdenDelPaso"

        Public Const PermiteImportarDocto As String = "PermiteImportarDocto"

        Public Const DigitalizaParaFirmar As String = "DigitalizaParaFirmar"

        Public Const ReglasPaso As String = "ReglasPaso"

    End Class

    Public Property Id As Integer

    ''' <summary>
    ''' A String here, while Id is an Integer.
    ''' </summary>
    Public Property IdCiclo As String

    Public Property ClavePaso As String

    Public Property Nombre As String

    Public Property Descripcion As String

    ''' <summary>
    ''' Defaults to 0. Nothing here enforces unique or consecutive values.
    ''' </summary>
    Public Property OrdenDelPaso As Integer

    Public Property PermiteImportarDocto As Boolean

    Public Property DigitalizaParaFirmar As Boolean

    ''' <summary>
    ''' Holds the rules as one string, and this class does not parse it.
    ''' </summary>
    Public Property ReglasPaso As String

End Class

End Namespace
