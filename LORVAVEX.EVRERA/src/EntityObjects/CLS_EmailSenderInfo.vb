Namespace EntityObjects

''' <summary>
''' Class containing all the parameters needed for sending an e-mail.
''' </summary>
Public Class CLS_EmailSenderInfo

    Public Property SmtpServer As String

    ''' <summary>
    ''' Defaults to 0 when never set, and no range is checked here.
    ''' </summary>
    Public Property SmtpPort As Integer

    Public Property SmtpLogin As String

    Public Property SmtpPassword As String

    ''' <summary>
    ''' The collection is not created here, so it stays Nothing until a caller assigns one.
    ''' </summary>
    Public Property ReceiverList As Specialized.StringCollection

    Public Property Sender As String

    Public Property DisplayName As String

    Public Property Subject As String

    Public Property Body As String

    ''' <summary>
    ''' Gets or sets the flag identifying high priority email
    ''' </summary>
    Public Property HighPriority As Boolean

    ''' <summary>
    ''' Gets or sets the flag identifying html format 
    ''' </summary>
    Public Property UseHtml As Boolean

    ''' <summary>
    ''' Gets or sets the list of attachment paths.
    ''' </summary>
    Public Property AttachmentList As Specialized.StringCollection
    ''' <summary>
    ''' Gets or sets the flag identifying SSL settings
    ''' </summary>
    Public Property EnableSSL As Boolean

End Class

End Namespace
