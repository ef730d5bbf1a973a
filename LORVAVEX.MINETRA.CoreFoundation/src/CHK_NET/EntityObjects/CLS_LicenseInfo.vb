Namespace CHK_NET.EntityObjects
    ''' <summary>
    ''' License entity tied to a client through ClientId. A new instance starts as an Active, Demo
    ''' license for a Normal client, because each enum property defaults to its zero member. Date
    ''' properties left unset hold Date.MinValue rather than Nothing, so an unset ExpirationDate
    ''' compares earlier than any real date. String properties start as String.Empty, and
    ''' MaximumProjects and MaximumUsers start at zero. ClientType reuses
    ''' CLS_ClientInfo.eClientType, so both records share the same numeric codes.
    ''' </summary>
    Public Class CLS_LicenseInfo

        ''' <summary> the id </summary>
        Public Property Id As Integer

        ''' <summary> license serial key </summary>
        Public Property SerialKey As String = String.Empty

        ''' <summary> client id </summary>
        Public Property ClientId As Integer

        ''' <summary> creation date </summary>
        Public Property CreationDate As Date

        ''' <summary> expiration date </summary>
        Public Property ExpirationDate As Date

        ''' <summary> maximum number of projects allowed </summary>
        Public Property MaximumProjects As Integer

        ''' <summary> maximum users' number </summary>
        Public Property MaximumUsers As Integer

        ''' <summary> status </summary>
        Public Property Status As eStatus

        ''' <summary> the date of last verification </summary>
        Public Property VerificationDate As Date

        ''' <summary> the type of license </summary>
        Public Property LicenseType As eType

        ''' <summary> The generated license key </summary>
        Public Property LicenseKey As String = String.Empty

        ''' <summary> Flag to know if the license has been initialize </summary>
        Public Property Initial As Boolean

        ''' <summary> the security code </summary>
        Public Property SecurityCode As String = String.Empty

        ''' <summary> the email for backup purposes </summary>
        Public Property Email As String = String.Empty

        ''' <summary> the secret question </summary>
        Public Property SecretQuestion As String = String.Empty

        ''' <summary> the secret answer </summary>
        Public Property SecretAnswer As String = String.Empty

        ''' <summary> Indicates if the license is part of a library </summary>
        Public Property IsLibrary As Boolean

        ''' <summary> Library's Name </summary>
        Public Property LibraryName As String = String.Empty

        ''' <summary> some comment </summary>
        Public Property Comment As String = String.Empty

        ''' <summary> indicates if its the master license </summary>
        Public Property IsMaster As Boolean

        ''' <summary> the type of client this is associated with </summary>
        Public Property ClientType As CLS_ClientInfo.eClientType

        ''' <summary> the status </summary>
        Public Enum eStatus As Integer
            ''' <summary> active status </summary>
            Active = 0
            ''' <summary> expired status </summary>
            Expired = 1
        End Enum
        ''' <summary> the type </summary>
        Public Enum eType As Integer
            ''' <summary> demo type </summary>
            Demo = 0
            ''' <summary> final or definitive type </summary>
            Definitive = 1
        End Enum
    End Class
End Namespace
