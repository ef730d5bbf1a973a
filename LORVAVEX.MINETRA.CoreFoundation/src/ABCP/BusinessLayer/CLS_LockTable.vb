' Passes login-retry tracking, keyed by a MAC string and equipment info, straight through to the
' data-layer class of the same name. Every member is Shared and nothing is kept here, so all
' counting, increasing and resetting happens in the data layer.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.BusinessLayer
Public Class CLS_LockTable

#Region ""

    ''' <summary>
    ''' Returns the data layer's answer unchanged and adds no check of its own.
    ''' </summary>
    Public Shared Function ExitsTable() As Boolean
        Return LORVAVEX.MINETRA.CoreFoundation.ABCP.DataLayer.CLS_LockTable.ExitsTable
    End Function

#End Region

#Region "Methods"

    Public Shared Function GetLoginRetries(ByVal MAC As String) As Integer
        Return DataLayer.CLS_LockTable.GetLoginRetries(MAC)
    End Function

    Public Shared Function IncreaseLoginRetries(ByVal MAC As String, ByVal Info_Equipo As String) As Boolean
        Return DataLayer.CLS_LockTable.IncreaseLoginRetries(MAC, Info_Equipo)
    End Function

    Public Shared Function ResetLoginRetries(ByVal MAC As String, ByVal Info_Equipo As String) As Boolean
        Return DataLayer.CLS_LockTable.ResetLoginRetries(MAC, Info_Equipo)
    End Function

#End Region

End Class
End Namespace
