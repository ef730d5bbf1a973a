' Stand-in for the hidden-string lookup y.a that Resources2 and ImageResources name their resources
' by: the real strings are not in the project, so each key comes back as its own text (a(1168001125)
' gives "1168001125"), never a decoded value.
Friend NotInheritable Class y

    Public Shared Function a(ByVal key As Integer) As String
        Return key.ToString()
    End Function

End Class
