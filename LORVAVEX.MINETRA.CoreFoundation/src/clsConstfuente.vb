' Stand-in for the hidden-string lookup clsConstfuente: the real strings are not in the project, so
' each key comes back as its own text (f(-1373274558) gives "-1373274558"), never a decoded value.
Friend NotInheritable Class clsConstfuente

    Public Shared Function f(ByVal key As Integer) As String
        Return key.ToString()
    End Function

End Class
