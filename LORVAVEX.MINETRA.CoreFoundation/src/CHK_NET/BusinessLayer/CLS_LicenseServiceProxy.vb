Imports System.Net

Namespace Chk_Net.BusinessLayer
''' <summary>
''' Reaches the licence service through the MinetraLicenseService client, at the address of the
''' setting MinetraLicenseService_Service.
''' </summary>
Public Class CLS_LicenseServiceProxy

    Private Service As New MinetraLicenseService.Service()

    ''' <summary>
    ''' True when the service answers with its description (?WSDL); False when it can't be reached
    ''' or answers with an error.
    ''' </summary>
    Public Function LicenseServiceActive() As Boolean
        Try
            Using Client As New WebClient()
                Client.DownloadString(Service.Url & "?WSDL")
            End Using
            Return True
        Catch ex As WebException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tells the service the version a project runs. The service's refusal comes as a SoapException.
    ''' </summary>
    Public Function UpdateProjectVersion(ByVal ProjectId As Integer, ByVal ProductVersion As String) As Boolean
        Return Service.UpdateProjectVersion(ProjectId, ProductVersion)
    End Function

End Class
End Namespace
