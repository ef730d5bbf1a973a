' Stand-in for the hidden-string lookup lb.a: the real strings are not in the project, so each key
' comes back as its own text (a(1292764559) gives "1292764559"), never a decoded value.
' CLS_ContactDirectoryConfigBAL takes its names, messages and template from it (README, stand-ins).
Namespace Global
Friend NotInheritable Class lb

    Public Shared Function a(ByVal key As Integer) As String
        Return key.ToString()
    End Function

End Class
End Namespace
