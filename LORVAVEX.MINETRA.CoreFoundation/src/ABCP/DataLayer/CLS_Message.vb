Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports F = LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects.CLS_MessageInfo.FieldName

Namespace ABCP.DataLayer
''' <summary>
''' Mensajes, flags y registros de correo entre usuarios (tabla MENSAJES). Donde un nombre habla de
''' mensajes frente a flags, los mensajes son los de tipo Message y Mail.
''' </summary>
Public Class CLS_Message
    Inherits CLS_BaseDataObject

#Region "Fields"

    ''' <summary>
    ''' The text goes in pieces of this length into the five line columns (MENSAJES holds 5 x 255).
    ''' </summary>
    Private Const LineLength As Integer = 255

    ''' <summary>
    ''' Columns and ToValues go side by side to InsertRow and UpdateRow, so their order must stay in
    ''' step: adding a column means adding its value at the same position. Id is not among them, so
    ''' an update never rewrites the key.
    ''' </summary>
    Private Shared ReadOnly Columns As String() = {F.Type, F.Status, F.DestinationId, F.SenderName, F.CreationDate, F.CreationHour, _
        F.InitialDate, F.FinalDate, F.InitialHour, F.MessageLine1, F.MessageLine2, F.MessageLine3, F.MessageLine4, F.MessageLine5, _
        F.SenderId, F.RequireConfirmation, F.IdConfirmationMessage, F.Asunto, F.Ubicacion, F.ScheduleCode, F.ActivityId, _
        F.HTMLField, F.DestinoMails, F.IdHelp1, F.IdHelp2, F.IdHelp3, F.Ayuda1, F.Ayuda2, F.Ayuda3}

    ''' <summary>
    ''' Integer copies of the enum values, used as parameter values in the queries below.
    ''' </summary>
    Private Const Flag As Integer = CLS_MessageInfo.eMessageType.Flag
    Private Const StatusNew As Integer = CLS_MessageInfo.eStatus.[New]

#End Region

#Region "Counts and lists"

    ''' <summary>
    ''' Counts new rows sent to the user whose type is not Flag, meaning Message and Mail together.
    ''' GetNewFlagsCount below is the same query with the type test turned around.
    ''' </summary>
    Public Function GetNewMessageCount(ByVal UserId As Integer) As Integer
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM MENSAJES WHERE MCVEDES77 = @UserId AND MSTATUS77 = @Status AND MTIPO__77 <> @Flag", _
                                  {"@UserId", "@Status", "@Flag"}, {UserId, StatusNew, Flag}))
    End Function

    Public Function GetNewFlagsCount(ByVal UserId As Integer) As Integer
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM MENSAJES WHERE MCVEDES77 = @UserId AND MSTATUS77 = @Status AND MTIPO__77 = @Flag", _
                                  {"@UserId", "@Status", "@Flag"}, {UserId, StatusNew, Flag}))
    End Function

    ''' <summary>
    ''' Only new flags, lowest id first.
    ''' </summary>
    Public Function GetNewFlags(ByVal UserId As Integer) As List(Of CLS_MessageInfo)
        Return ToList(ExecuteDatatable("SELECT * FROM MENSAJES WHERE MCVEDES77 = @UserId AND MSTATUS77 = @Status AND MTIPO__77 = @Flag ORDER BY ID", _
                                       {"@UserId", "@Status", "@Flag"}, {UserId, StatusNew, Flag}))
    End Function

    ''' <summary>
    ''' Converts the same table that GetAllFlagsByUser returns, so read and new flags both appear.
    ''' </summary>
    Public Function GetFlagsByUser(ByVal UserId As Integer) As List(Of CLS_MessageInfo)
        Return ToList(GetAllFlagsByUser(UserId))
    End Function

    Public Function GetAllFlagsByUser(ByVal UserId As Integer) As DataTable
        Return ExecuteDatatable("SELECT * FROM MENSAJES WHERE MCVEDES77 = @UserId AND MTIPO__77 = @Flag ORDER BY ID", {"@UserId", "@Flag"}, {UserId, Flag})
    End Function

    Public Function GetAllMessageByUser(ByVal UserId As Integer) As DataTable
        Return ExecuteDatatable("SELECT * FROM MENSAJES WHERE MCVEDES77 = @UserId AND MTIPO__77 <> @Flag ORDER BY ID", {"@UserId", "@Flag"}, {UserId, Flag})
    End Function

    ''' <summary>
    ''' Filters by sender only, so flags, messages and mails sent by the user all come back.
    ''' </summary>
    Public Function GetAllSendedMessageByUser(ByVal SenderId As Integer) As DataTable
        Return ExecuteDatatable("SELECT * FROM MENSAJES WHERE MSENDER77 = @SenderId ORDER BY ID", {"@SenderId"}, {SenderId})
    End Function

    ''' <summary>
    ''' Nothing when there is no message with that id.
    ''' </summary>
    Public Function GetMessage(ByVal Id As Integer) As CLS_MessageInfo
        ' FirstOrDefault gives Nothing when no row has that id.
        Return ToList(ExecuteDatatable("SELECT * FROM MENSAJES WHERE ID = @Id", {"@Id"}, {Id})).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The type always counts; Id, DestinationId, SenderId and ActivityId count when above 0,
    ''' ScheduleCode when not empty.
    ''' </summary>
    Public Function FindBy(ByVal MessageInfo As CLS_MessageInfo) As List(Of CLS_MessageInfo)
        ' The type filter is always there. Example: MessageType Flag and DestinationId 7, with
        ' everything else 0 or empty, gives WHERE type = @type AND destination = @destination,
        ' with the field-name constants as both column and parameter names. A value of 0 or below
        ' can never be searched for, and a Nothing argument fails on its first property read.
        Dim Names As New List(Of String) From {F.Type}
        Dim Values As New List(Of Object) From {CInt(MessageInfo.MessageType)}
        If MessageInfo.Id > 0 Then Names.Add(F.Id) : Values.Add(MessageInfo.Id)
        If MessageInfo.DestinationId > 0 Then Names.Add(F.DestinationId) : Values.Add(MessageInfo.DestinationId)
        If MessageInfo.SenderId > 0 Then Names.Add(F.SenderId) : Values.Add(MessageInfo.SenderId)
        If MessageInfo.ActivityId > 0 Then Names.Add(F.ActivityId) : Values.Add(MessageInfo.ActivityId)
        If Not String.IsNullOrEmpty(MessageInfo.ScheduleCode) Then Names.Add(F.ScheduleCode) : Values.Add(MessageInfo.ScheduleCode)
        ' Each name becomes "Name = @Name", joined with AND. The parameter array is built from the
        ' same Names list in the same order, so it lines up with Values.
        Dim Where As String = String.Join(" AND ", Names.Select(Function(Name) Name & " = @" & Name))
        Return ToList(ExecuteDatatable("SELECT * FROM MENSAJES WHERE " & Where & " ORDER BY ID", Names.Select(Function(Name) "@" & Name).ToArray(), Values.ToArray()))
    End Function

#End Region

#Region "Insert, update and delete"

    ''' <summary>
    ''' Returns the new message's id.
    ''' </summary>
    Public Function Insert(ByVal MessageInfo As CLS_MessageInfo) As Integer
        ' Returns what InsertRow gives for the new row. Business-layer Save treats only a value
        ' above 0 as a new id.
        Return InsertRow("MENSAJES", Columns, ToValues(MessageInfo))
    End Function

    Public Function Update(ByVal MessageInfo As CLS_MessageInfo) As Integer
        ' Rewrites every column in Columns for the row with this Id. Unset dates and Nothing
        ' strings become NULL, so a partly filled object wipes the stored values it lacks.
        Return UpdateRow("MENSAJES", F.Id, MessageInfo.Id, Columns, ToValues(MessageInfo))
    End Function

    Public Function SetNotReaded(ByVal Id As Integer) As Integer
        ' Puts the row back to status New, so it counts again in the new-message or new-flag
        ' queries.
        Return ExecuteNonQuery("UPDATE MENSAJES SET MSTATUS77 = @Status WHERE ID = @Id", {"@Status", "@Id"}, {StatusNew, Id})
    End Function

    Public Function Delete(ByVal MessageId As Integer) As Integer
        Return ExecuteNonQuery("DELETE FROM MENSAJES WHERE ID = @Id", {"@Id"}, {MessageId})
    End Function

    ''' <summary>
    ''' Borra el registro de un correo enviado (un mensaje de tipo Mail).
    ''' </summary>
    Public Function DeleteSendedMail(ByVal Id As Integer) As Integer
        ' Only a row of type Mail is removed; a flag or message with the same Id is left
        ' untouched.
        Return ExecuteNonQuery("DELETE FROM MENSAJES WHERE ID = @Id AND MTIPO__77 = @Mail", {"@Id", "@Mail"}, {Id, CInt(CLS_MessageInfo.eMessageType.Mail)})
    End Function

    Public Sub DeleteAllMessage()
        ' No WHERE clause: this removes every row of every user and type.
        ExecuteNonQuery("DELETE FROM MENSAJES", Nothing, Nothing)
    End Sub

#End Region

#Region "Rows and entities"

    ''' <summary>
    ''' The values of Columns, in their order. Nothing and unset dates go as NULL.
    ''' </summary>
    Private Shared Function ToValues(ByVal Info As CLS_MessageInfo) As Object()
        ' A null Message becomes empty first. The text is cut into five 255-character pieces.
        ' Example: 600 characters give pieces 1-255, 256-510 and 511-600 (90 characters), and Mid
        ' gives "" for the last two. Characters past 1275 are dropped, and empty pieces are stored
        ' as "", not NULL.
        Dim Text As String = If(Info.Message, String.Empty)
        Dim Lines(4) As Object
        For i As Integer = 0 To 4
            Lines(i) = Mid(Text, i * LineLength + 1, LineLength)
        Next
        Dim Values As Object() = {CInt(Info.MessageType), CInt(Info.Status), Info.DestinationId, Info.SenderName, Info.CreationDate, Info.CreationHour, _
            Info.InitialDate, Info.FinalDate, Info.InitialHour, Lines(0), Lines(1), Lines(2), Lines(3), Lines(4), _
            Info.SenderId, Info.NeedReadConfirmation, Info.IdConfirmationMessage, Info.Asunto, Info.Ubicacion, Info.ScheduleCode, Info.ActivityId, _
            Info.HTMLField, Info.DestinoMails, Info.IdHelp1, Info.IdHelp2, Info.IdHelp3, Info.Ayuda1, Info.Ayuda2, Info.Ayuda3}
        For i As Integer = 0 To Values.Length - 1
            ' DateTime.MinValue is stored as NULL. Value(Of DateTime) turns NULL back into
            ' MinValue, so unset dates survive a save and reload.
            If Values(i) Is Nothing OrElse (TypeOf Values(i) Is DateTime AndAlso CDate(Values(i)) = DateTime.MinValue) Then Values(i) = DBNull.Value
        Next
        Return Values
    End Function

    ''' <summary>
    ''' Message is rebuilt by joining the five line columns in order. A NULL column comes back as
    ''' Nothing, which &amp; joins as an empty string.
    ''' </summary>
    Private Shared Function ToList(ByVal Table As DataTable) As List(Of CLS_MessageInfo)
        Dim List As New List(Of CLS_MessageInfo)
        For Each Row As DataRow In Table.Rows
            List.Add(New CLS_MessageInfo With {
                .Id = Value(Of Integer)(Row, F.Id),
                .MessageType = CType(Value(Of Integer)(Row, F.Type), CLS_MessageInfo.eMessageType),
                .Status = CType(Value(Of Integer)(Row, F.Status), CLS_MessageInfo.eStatus),
                .DestinationId = Value(Of Integer)(Row, F.DestinationId),
                .SenderName = Value(Of String)(Row, F.SenderName),
                .CreationDate = Value(Of DateTime)(Row, F.CreationDate),
                .CreationHour = Value(Of String)(Row, F.CreationHour),
                .InitialDate = Value(Of DateTime)(Row, F.InitialDate),
                .FinalDate = Value(Of DateTime)(Row, F.FinalDate),
                .InitialHour = Value(Of String)(Row, F.InitialHour),
                .Message = Value(Of String)(Row, F.MessageLine1) & Value(Of String)(Row, F.MessageLine2) & Value(Of String)(Row, F.MessageLine3) & _
                           Value(Of String)(Row, F.MessageLine4) & Value(Of String)(Row, F.MessageLine5),
                .SenderId = Value(Of Integer)(Row, F.SenderId),
                .NeedReadConfirmation = Value(Of Boolean)(Row, F.RequireConfirmation),
                .IdConfirmationMessage = Value(Of Integer)(Row, F.IdConfirmationMessage),
                .Asunto = Value(Of String)(Row, F.Asunto),
                .Ubicacion = Value(Of String)(Row, F.Ubicacion),
                .ScheduleCode = Value(Of String)(Row, F.ScheduleCode),
                .ActivityId = Value(Of Integer)(Row, F.ActivityId),
                .HTMLField = Value(Of String)(Row, F.HTMLField),
                .DestinoMails = Value(Of String)(Row, F.DestinoMails),
                .IdHelp1 = Value(Of Integer)(Row, F.IdHelp1),
                .IdHelp2 = Value(Of Integer)(Row, F.IdHelp2),
                .IdHelp3 = Value(Of Integer)(Row, F.IdHelp3),
                .Ayuda1 = Value(Of String)(Row, F.Ayuda1),
                .Ayuda2 = Value(Of String)(Row, F.Ayuda2),
                .Ayuda3 = Value(Of String)(Row, F.Ayuda3)})
        Next
        Return List
    End Function

    ''' <summary>
    ''' A NULL column gives T's default: 0 for Integer, False for Boolean, MinValue for DateTime,
    ''' Nothing for String. Any other value is converted with CType, which throws if it cannot
    ''' convert.
    ''' </summary>
    Private Shared Function Value(Of T)(ByVal Row As DataRow, ByVal Name As String) As T
        If Row.IsNull(Name) Then Return Nothing
        Return CType(Row(Name), T)
    End Function

#End Region

End Class
End Namespace
