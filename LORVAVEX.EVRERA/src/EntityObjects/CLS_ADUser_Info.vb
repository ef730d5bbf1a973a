' Holds a directory user account's fields as plain auto-properties with no logic, so callers fill
' and read them directly.
Namespace EntityObjects

Public Class CLS_ADUser_Info

    Public Property Enabled As Boolean

    Public Property Guid As Guid

    Public Property SamAccountName As String

    Public Property UserPrincipalName As String

    Public Property Name As String

    Public Property GivenName As String

    Public Property Surname As String

    Public Property DisplayName As String

    Public Property Description As String

    Public Property WhenCreated As Date

    Public Property WhenChanged As Date

    ''' <summary>
    ''' Like the other Date properties, this stays at Date.MinValue if it is never assigned.
    ''' </summary>
    Public Property LastLogon As Date

End Class

End Namespace
