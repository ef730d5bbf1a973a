' Stand-in for the hidden-string lookup ResourceStrings (a and GetString share one key space): the
' real strings are not in the project, so each key comes back as its own text (a(1443288155) gives
' "1443288155"), never a decoded or guessed value. The routines whose result hangs on it are listed in
' the README (stand-ins).
Friend NotInheritable Class ResourceStrings

    Public Shared Function a(ByVal key As Integer) As String
        Return key.ToString()
    End Function

    Public Shared Function GetString(ByVal key As Integer) As String
        Return key.ToString()
    End Function

End Class
