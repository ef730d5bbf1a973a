''' <summary>
''' Run echoes key, parameters, run path and application domain name, bar-separated.
''' </summary>
Public Class CLS_PLUGIN

    Public Function Run(ByVal Key As String, ByVal Params As String, ByVal RunPath As String) As String
        Return Key & "|" & Params & "|" & RunPath & "|" & AppDomain.CurrentDomain.FriendlyName
    End Function

End Class
