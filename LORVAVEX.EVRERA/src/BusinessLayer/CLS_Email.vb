Imports System.Net
Imports System.Net.Mail
Imports LORVAVEX.EVRERA.EntityObjects

Namespace BusinessLayer
''' <summary>
''' Envío de correo electrónico por SMTP (System.Net.Mail).
''' </summary>
Public Class CLS_Email

    ''' <summary>
    ''' True when the text is a single address, as MailAddress reads it, with nothing around it.
    ''' </summary>
    Public Shared Function IsValidEmailAddress(ByVal EmailAddress As String) As Boolean
        ' Null or empty text returns here, because the MailAddress constructor would throw an
        ' exception other than the FormatException caught below.
        If String.IsNullOrEmpty(EmailAddress) Then Return False
        Try
            Return New MailAddress(EmailAddress).Address = EmailAddress
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Avisa por correo de una actividad agendada: el mensaje, sus fechas, su ubicación y su código.
    ''' </summary>
    Public Shared Sub SendNotificationEmail(ByVal SmtpServer As String, ByVal SmtpPort As Integer, ByVal SmtpLogin As String, ByVal SmtpPassword As String, ByVal EnableSSL As Boolean, ByVal StrFrom As String, ByVal StrTo As String, ByVal ScheduleCode As String, ByVal Subject As String, ByVal Message As String, ByVal InitialDate As DateTime, ByVal FinalDate As DateTime, ByVal Location As String)
        ' {0} is CRLF, so the body is the message, a blank line, then one line each for start and
        ' end ("g" is the current culture's short date and time), location and code.
        Dim Body As String = String.Format("{1}{0}{0}Inicio: {2:g}{0}Fin: {3:g}{0}Ubicación: {4}{0}Código: {5}", vbCrLf, Message, InitialDate, FinalDate, Location, ScheduleCode)
        ' The notice goes to the single StrTo as plain text with normal priority, no display name
        ' and no attachments.
        SendEmailMessage(SmtpServer, SmtpPort, SmtpLogin, SmtpPassword, StrFrom, Nothing, New List(Of String) From {StrTo}, Subject, Body, False, False, Nothing, EnableSSL)
    End Sub

    Public Shared Sub SendEmailMessage(ByVal SmtpServer As String, ByVal SmtpPort As Integer, ByVal SmtpLogin As String, ByVal SmtpPassword As String, ByVal StrFrom As String, ByVal DisplayNameFrom As String, ByVal StrTo As List(Of String), ByVal StrSubject As String, ByVal StrMessage As String, ByVal HighPriority As Boolean, ByVal UseHTML As Boolean, ByVal AttachFileList As List(Of String), ByVal EnableSSL As Boolean)
        ' Both collections start empty here so the AddRange calls below have somewhere to add to.
        Dim Info As New CLS_EmailSenderInfo With {.SmtpServer = SmtpServer, .SmtpPort = SmtpPort, .SmtpLogin = SmtpLogin, .SmtpPassword = SmtpPassword,
            .Sender = StrFrom, .DisplayName = DisplayNameFrom, .ReceiverList = New Specialized.StringCollection, .Subject = StrSubject, .Body = StrMessage,
            .HighPriority = HighPriority, .UseHtml = UseHTML, .AttachmentList = New Specialized.StringCollection, .EnableSSL = EnableSSL}
        ' StrTo must not be Nothing, while AttachFileList may be.
        Info.ReceiverList.AddRange(StrTo.ToArray())
        If AttachFileList IsNot Nothing Then Info.AttachmentList.AddRange(AttachFileList.ToArray())
        Send(Info)
    End Sub

    Private Shared Sub Send(ByVal Info As CLS_EmailSenderInfo)
        Using Mail As New MailMessage()
            ' A DisplayName of Nothing gives a sender with the bare address.
            Mail.From = New MailAddress(Info.Sender, Info.DisplayName)
            For Each Receiver As String In Info.ReceiverList
                ' A malformed receiver throws FormatException here, before any connection to the
                ' server is made.
                Mail.To.Add(Receiver)
            Next
            Mail.Subject = Info.Subject
            Mail.Body = Info.Body
            Mail.IsBodyHtml = Info.UseHtml
            ' Otherwise the message keeps normal priority.
            If Info.HighPriority Then Mail.Priority = MailPriority.High
            For Each FilePath As String In Info.AttachmentList
                ' Each Attachment opens its file, and disposing Mail at the end of the Using
                ' releases it.
                Mail.Attachments.Add(New Attachment(FilePath))
            Next
            Using Client As New SmtpClient(Info.SmtpServer, Info.SmtpPort)
                Client.EnableSsl = Info.EnableSSL
                ' Without a login no credentials are set, so the server is reached anonymously.
                If Not String.IsNullOrEmpty(Info.SmtpLogin) Then Client.Credentials = New NetworkCredential(Info.SmtpLogin, Info.SmtpPassword)
                ' Nothing here catches send failures, so they reach the caller as exceptions.
                Client.Send(Mail)
            End Using
        End Using
    End Sub

End Class
End Namespace
