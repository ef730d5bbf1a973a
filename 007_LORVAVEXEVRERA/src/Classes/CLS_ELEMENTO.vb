Namespace Classes
''' <summary>
''' Usuario en sesión ([GLOBAL].gUsuario).
''' </summary>
Public Class CLS_ELEMENTO

    Public Property Login As String

End Class
End Namespace
