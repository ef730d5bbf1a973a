' Holds one button of a visual menu as a plain data object. Its properties carry an id, a menu id,
' texts, a kind, a highlight color and a screen position. The nested FieldName class pairs each
' property with a string key.
Namespace eBook.EntityObjects.InternalBooks

Public Class CLS_MenuVisualBotonInfo

    ''' <summary>
    ''' Most keys repeat the property name, but Id uses NUM_DOC.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"

        Public Const IdMenuVisual As String = "IdMenuVisual"

        Public Const Clave As String = "Clave"

        Public Const Nombre As String = "Nombre"

        Public Const Descripcion As String = "Descricion"

        Public Const TipoBoton As String = "TipoBoton"

        Public Const ColorFoco As String = "ColorFoco"

        Public Const CoordenadaX As String = "CoordenadaX"

        Public Const CoordenadaY As String = "CoordenadaY"

        Public Const IdOpcion As String = "IdOpcion"
    End Class

    ''' <summary>
    ''' The values are fixed from 0 to 7, so a stored integer converts directly. An integer outside
    ''' that range still casts to this enum without error.
    ''' </summary>
    Public Enum eColorFoco
        Morado = 0
        Rosa = 1
        Amarillo = 2
        Azul = 3
        Gris = 4
        Verde = 5
        Rojo = 6
        Naranja = 7
    End Enum

    ''' <summary>
    ''' The values 0 to 2 fix the integer that each kind converts to.
    ''' </summary>
    Public Enum eTipoBoton
        Boton = 0
        Foco = 1
        Link = 2
    End Enum

    Public Property Id As Integer

    Public Property IdMenuVisual As Integer

    Public Property Clave As String

    Public Property Nombre As String

    Public Property Descripcion As String

    ''' <summary>
    ''' Defaults to Boton, the zero member, when never set.
    ''' </summary>
    Public Property TipoBoton As eTipoBoton

    ''' <summary>
    ''' Defaults to Morado, the zero member, when never set.
    ''' </summary>
    Public Property ColorFoco As eColorFoco

    ''' <summary>
    ''' Paired with CoordenadaY as whole-number coordinates. Nothing here limits their range.
    ''' </summary>
    Public Property CoordenadaX As Integer

    Public Property CoordenadaY As Integer

    Public Property IdOpcion As Integer

End Class

End Namespace
