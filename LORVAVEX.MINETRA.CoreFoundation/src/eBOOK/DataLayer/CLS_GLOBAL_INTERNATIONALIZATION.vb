Namespace eBOOK.DataLayer
''' <summary>
''' Stand-in for the eBook message and text lookup, whose texts the first commit does not hold:
''' like the other hidden-string stand-ins it returns the key as text (GetEbookMsg(11) is "11",
''' GetEbookTxt("62:39") is "62:39").
''' </summary>
Public NotInheritable Class CLS_GLOBAL_INTERNATIONALIZATION

    Public Shared Function GetEbookMsg(ByVal Key As Integer) As String
        Return Key.ToString
    End Function

    Public Shared Function GetEbookTxt(ByVal Key As String) As String
        Return Key
    End Function

End Class
End Namespace
