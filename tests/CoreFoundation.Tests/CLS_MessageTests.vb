Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

' Internal messages, flags and e-mail through ABCP CLS_Message, on the SQL Server stand-in and the
' SMTP stand-in that test.sh starts (127.0.0.1:2525, each mail a file in /tmp/minetra-smtp/new).
Public Class CLS_MessageTests

    ''' <summary>
    ''' Set from the global configuration in each test's constructor.
    ''' </summary>
    Private ReadOnly ConnectionString As String

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
    End Sub

    Private Shared Function NewReceiverId() As Integer
        ' The upper bound of Next is exclusive. A random receiver in this range is unlikely to
        ' have messages from earlier runs, so the counts below start at zero.
        Return New Random().Next(1000000, Integer.MaxValue)
    End Function

    Private Shared Function ReceivedMail(ByVal Subject As String) As String
        ' Scans every mail file in the folder and returns Nothing when none matches. The trailing
        ' line feed keeps subject "Msg x" from matching "Msg x aviso".
        Return IO.Directory.GetFiles("/tmp/minetra-smtp/new").Select(Function(File) IO.File.ReadAllText(File)).FirstOrDefault(Function(Text) Text.Contains("Subject: " & Subject & vbLf))
    End Function

    <Fact>
    Public Sub MessageIsListedForItsReceiverAndKeepsItsReadStatus()
        Dim messages As New CLS_Message With {.ConnectionString = ConnectionString}
        Dim receiver As Integer = NewReceiverId()
        Dim text As String = New String("x"c, 600) & " fin"
        Dim id As Integer = messages.Save(New CLS_MessageInfo With {.MessageType = CLS_MessageInfo.eMessageType.Message, .Status = CLS_MessageInfo.eStatus.[New],
            .DestinationId = receiver, .SenderId = 1, .SenderName = "Ana", .Message = text, .NeedReadConfirmation = True})

        Assert.Equal(id, CInt(Assert.Single(messages.GetAllMessageByUser(receiver).Rows.Cast(Of DataRow))("ID")))
        Assert.Equal(1, messages.GetNewMessageCount(receiver))
        Dim saved As CLS_MessageInfo = messages.GetMessage(id)
        Assert.Equal(text, saved.Message)
        ' With read confirmation requested, the saved message points to itself as its confirmation
        ' message.
        Assert.Equal(id, saved.IdConfirmationMessage)

        saved.Status = CLS_MessageInfo.eStatus.Read
        ' Saving the read message returns its existing id, so it is an update, not a new message.
        Assert.Equal(id, messages.Save(saved))
        Assert.Equal(0, messages.GetNewMessageCount(receiver))
        ' SetNotReaded makes it count as new again.
        messages.SetNotReaded(id)
        Assert.Equal(1, messages.GetNewMessageCount(receiver))
        ' A plain message never counts as a flag.
        Assert.Equal(0, messages.GetNewFlagsCount(receiver))
    End Sub

    <Fact>
    Public Sub FlagEndingBeforeItsStartLastsThirtyMinutesAndOneWithoutDatesIsRefused()
        Dim messages As New CLS_Message With {.ConnectionString = ConnectionString}
        Dim receiver As Integer = NewReceiverId()
        Dim start As New DateTime(2024, 5, 6, 9, 0, 0)
        ' The final date is one hour before the start.
        messages.Save(New CLS_MessageInfo With {.MessageType = CLS_MessageInfo.eMessageType.Flag, .Status = CLS_MessageInfo.eStatus.[New], .DestinationId = receiver,
            .SenderId = 1, .SenderName = "Ana", .Message = "Junta", .InitialDate = start, .FinalDate = start.AddHours(-1)})

        ' The stored final date is replaced with start plus 30 minutes: 09:00 becomes 09:30.
        Assert.Equal(start.AddMinutes(30), Assert.Single(messages.GetNewFlags(receiver)).FinalDate)
        Assert.Equal(1, messages.GetNewFlagsCount(receiver))
        ' A flag counts only as a flag, not as a message.
        Assert.Equal(0, messages.GetNewMessageCount(receiver))

        Dim refused As Exception = Assert.Throws(Of Exception)(Function() messages.Save(New CLS_MessageInfo With {.MessageType = CLS_MessageInfo.eMessageType.Flag,
            .DestinationId = receiver, .SenderId = 1, .SenderName = "Ana", .Message = "Sin fechas"}))
        Assert.Contains("fecha de inicio", refused.Message)
        Assert.Single(messages.GetFlagsByUser(receiver))
    End Sub

    <Fact>
    Public Sub MailReachesTheSmtpServer()
        Dim messages As New CLS_Message With {.ConnectionString = ConnectionString}
        Dim subject As String = "Msg " & Guid.NewGuid().ToString("N")
        ' Sends through the local SMTP server on port 2525 with an empty login and password, and
        ' expects True.
        Assert.True(messages.SendByMail("127.0.0.1", "2525", "", "", "avisos@minetra.test", "Avisos", New List(Of String) From {"ana@minetra.test"}, subject, "Hola Ana", False, False, Nothing, False))
        Dim mail As String = ReceivedMail(subject)
        Assert.Contains("To: ana@minetra.test", mail)
        ' The body is the last part of the saved mail file.
        Assert.EndsWith("Hola Ana", mail.TrimEnd())

        Dim suffix As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        ' A user with an e-mail address and UseMail set is the notice's destination; Save returns
        ' the user's id.
        Dim userId As Integer = New CLS_User(ConnectionString).Save(New CLS_UserInfo With {.Initials = suffix, .Login = "luis" & suffix, .Email = "luis@minetra.test", .UseMail = True})
        Dim smtp As New CLS_WelraviaConfigurationInfo With {.SmtpServer = "127.0.0.1", .SmtpPort = 2525, .SmtpLogin = "avisos@minetra.test"}
        Assert.True(messages.SendNotificationEmail(New CLS_MessageInfo With {.DestinationId = userId, .Asunto = subject & " aviso", .Message = "Junta semanal",
            .ScheduleCode = "AG-7", .InitialDate = Now, .FinalDate = Now.AddHours(1), .Ubicacion = "Sala 2"}, smtp))
        Dim notice As String = ReceivedMail(subject & " aviso")
        Assert.Contains("To: luis@minetra.test", notice)
        ' Everything after the first blank line is the body, in base64 UTF-8. The leading line
        ' feeds are whitespace that FromBase64String ignores.
        Dim body As String = Encoding.UTF8.GetString(Convert.FromBase64String(notice.Substring(notice.IndexOf(vbLf & vbLf))))
        Assert.Contains("Junta semanal", body)
        Assert.Contains("Sala 2", body)
    End Sub

End Class
