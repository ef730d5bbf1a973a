' Stand-in for the hidden-string lookup By.p: the real strings are not in the project, so each key
' comes back as its own text (p(-715057520) gives "-715057520"), never a decoded value. CLS_Doc_Num03
' builds its SQL from these keys, so its statements fail here (README, "Left out of the build" and the
' stand-ins).
Friend NotInheritable Class By

    Public Shared Function p(ByVal key As Integer) As String
        Return key.ToString()
    End Function

End Class
