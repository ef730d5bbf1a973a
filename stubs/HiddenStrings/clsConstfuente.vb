' Stand-in for the hidden-string lookup clsConstfuente: f(n) returns its key n as text; the hidden
' string itself is not decoded.
Public NotInheritable Class clsConstfuente

    Public Shared Function f(ByVal n As Integer) As String
        Return n.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
