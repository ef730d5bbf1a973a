' Stand-in for the hidden-string lookup: the real strings are not in the project, so each key comes
' back as its own text (a(2107331627) gives "2107331627"), never a decoded or guessed value.
Friend NotInheritable Class StringLookup

    Public Shared Function a(ByVal key As Integer) As String
        Return key.ToString()
    End Function

End Class
