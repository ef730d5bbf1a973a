' Handles messages and flags for users by wrapping one data-layer CLS_Message instance that each
' object creates for itself. The ConnectionString property forwards to that instance, so it should
' be set before any data call. Save runs ConfigurationIsValid first and then chooses insert or
' update by Id. SendNotificationEmail looks up the destination user through CLS_User with the same
' connection string and then sends through the EVRERA email class. Most other methods pass their
' arguments straight to the data layer.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.BusinessLayer
Public Class CLS_Message

    ''' <summary>
    ''' This property has no storage of its own. Reads and writes go to the data-layer instance, so
    ''' this value is the one every query uses, and SendNotificationEmail hands it to CLS_User as
    ''' well.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return _CLS_Message.ConnectionString
        End Get
        Set(ByVal Value As String)
            _CLS_Message.ConnectionString = Value
        End Set
    End Property

#Region "Constructor and Destructor"

    Public Sub New()

    End Sub


#End Region

#Region "Methods"


    ''' <summary>
    ''' Obtener el numero de Mensajes sin leer
    ''' </summary>
    Public Function GetNewMessageCount(ByVal UserId As Integer) As Integer
        Return _CLS_Message.GetNewMessageCount(UserId)
    End Function

    ''' <summary>
    ''' Obtener el numero de Flags sin leer
    ''' </summary>
    Public Function GetNewFlagsCount(ByVal UserId As Integer) As Integer
        Return _CLS_Message.GetNewFlagsCount(UserId)
    End Function

    ''' <summary>
    ''' Obtener la lista de Flags sin leer
    ''' </summary>
    Public Function GetNewFlags(ByVal UserId As Integer) As System.Collections.Generic.List(Of EntityObjects.CLS_MessageInfo)
        Return _CLS_Message.GetNewFlags(UserId)
    End Function

    ''' <summary>
    ''' Obtener un Flag leido
    ''' </summary>
    Public Function GetMessage(ByVal Id As Integer) As CLS_MessageInfo
        Return _CLS_Message.GetMessage(Id)
    End Function

    Public Function GetAllMessageByUser(ByVal UserId As Integer) As System.Data.DataTable
        Return _CLS_Message.GetAllMessageByUser(UserId)
    End Function

    Public Function GetAllFlagsByUser(ByVal UserId As Integer) As System.Data.DataTable
        Return _CLS_Message.GetAllFlagsByUser(UserId)
    End Function

    ''' <summary>
    ''' Returns the saved record's id, or 0 when an insert gives 0 or less. ConfigurationIsValid
    ''' either returns True or throws, so a message that fails validation surfaces as an exception,
    ''' not as a 0 result.
    ''' </summary>
    Public Function Save(ByVal MessageInfo As EntityObjects.CLS_MessageInfo) As Integer
        Dim result As Integer
        If MessageInfo IsNot Nothing Then
            If Me.ConfigurationIsValid(MessageInfo) Then
                ' An Id of 0 marks a new record. Any other Id is updated in place, and that same
                ' Id is returned.
                If MessageInfo.Id = 0 Then
                    Dim newId As Integer = Me._CLS_Message.Insert(MessageInfo)
                    ' When Insert gives 0 or less, result keeps its default of 0 and no exception
                    ' is raised.
                    If newId > 0 Then
                        ' When a read confirmation is needed, a second Update stores the new id as
                        ' the message's own confirmation id. For example, if Insert gives 42, then
                        ' Id and IdConfirmationMessage both become 42, Update runs, and 42 is
                        ' returned.
                        If MessageInfo.NeedReadConfirmation Then
                            MessageInfo.Id = newId
                            MessageInfo.IdConfirmationMessage = newId
                            Me._CLS_Message.Update(MessageInfo)
                        End If
                        result = newId
                    End If
                Else
                    Me._CLS_Message.Update(MessageInfo)
                    result = MessageInfo.Id
                End If
            End If
        Else
            ' A null argument throws here directly, without the prefixed wrapping that
            ' ConfigurationIsValid adds.
            Throw New Exception("No se especificó ninguna información.")
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns True only after the send call comes back. Every other path ends the function with
    ''' the default False. Exceptions from the lookup or the send are not caught here.
    ''' </summary>
    Public Function SendNotificationEmail(ByVal FlagInfo As CLS_MessageInfo, ByVal WelraviaConfigurationInfo As CLS_WelraviaConfigurationInfo) As Boolean
        If FlagInfo Is Nothing Then
            Throw New ArgumentNullException("Expected a valid message info object")
        End If
        If WelraviaConfigurationInfo Is Nothing Then
            Throw New Exception("Parameter WelraviaConfigurationInfo is null")
        End If
        ' No mail is sent, and False is given with no error, when there is no destination, the
        ' user is not found, the address fails validation or the user has mail turned off.
        If FlagInfo.DestinationId > 0 Then
            ' The user manager gets this object's connection string, so the destination lookup
            ' uses the same connection as the message data.
            Dim userManager As New CLS_User
            userManager.ConnectionString = Me.ConnectionString
            Dim userInfo As CLS_UserInfo = userManager.GetEntityObject(FlagInfo.DestinationId)
            If userInfo IsNot Nothing Then
                If EVRERA.BusinessLayer.CLS_Email.IsValidEmailAddress(userInfo.Email) AndAlso userInfo.UseMail Then
                    ' SmtpLogin is passed twice: once beside the password and again after the SSL
                    ' flag. The flag's schedule code, subject, text, dates and location are passed
                    ' through unchanged.
                    EVRERA.BusinessLayer.CLS_Email.SendNotificationEmail(WelraviaConfigurationInfo.SmtpServer, _
                                                                       WelraviaConfigurationInfo.SmtpPort, _
                                                                        WelraviaConfigurationInfo.SmtpLogin, _
                                                                       WelraviaConfigurationInfo.SmtpPass, _
                                                                       WelraviaConfigurationInfo.SmtpSSL, _
                                                                       WelraviaConfigurationInfo.SmtpLogin, _
                                                                       userInfo.Email, _
                                                                       FlagInfo.ScheduleCode, _
                                                                       FlagInfo.Asunto, _
                                                                       FlagInfo.Message, _
                                                                       FlagInfo.InitialDate, _
                                                                       FlagInfo.FinalDate, _
                                                                       FlagInfo.Ubicacion)
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Obtiene todos los Flags que cumplan con la condicion
    ''' </summary>
    Public Function FindBy(ByVal MessageInfo As EntityObjects.CLS_MessageInfo) As System.Collections.Generic.List(Of EntityObjects.CLS_MessageInfo)
        Return _CLS_Message.FindBy(MessageInfo)
    End Function

    ''' <summary>
    ''' Valida la configuración del Mensaje
    ''' </summary>
    Public Function ConfigurationIsValid(ByVal MessageInfo As EntityObjects.CLS_MessageInfo) As Boolean
        ' Each rule failure throws, and the Catch below rethrows it. This function therefore
        ' returns True or throws and never returns False.
        Try
            Dim isValid As Boolean
            If MessageInfo IsNot Nothing Then
                With MessageInfo
                    'Validar destino
                    If .DestinationId <= 0 Then
                        Throw New Exception("No se especificó un destino.")
                    End If
                    ' Mail messages need both HTMLField and Asunto. Every other type needs only
                    ' Message, so a Mail message that has only Message filled in fails.
                    If .MessageType = EntityObjects.CLS_MessageInfo.eMessageType.Mail Then
                        'Verificar Mensaje
                        If String.IsNullOrEmpty(.HTMLField) Then
                            Throw New Exception("No se especificó un mensaje.")
                        End If
                        'Verificar Asunto del mensaje
                        If String.IsNullOrEmpty(.Asunto) Then
                            Throw New Exception("No se especificó un asunto para el mensaje.")
                        End If
                    Else
                        'Verificar Mensaje
                        If String.IsNullOrEmpty(.Message) Then
                            Throw New Exception("No se especificó un mensaje.")
                        End If
                    End If
                    'Verificar que se suministre el remitente
                    If .SenderId <= 0 Then
                        Throw New Exception("No se especificó un remitente.")
                    End If
                    If String.IsNullOrEmpty(.SenderName) Then
                        Throw New Exception("No se especificó el nombre del remitente.")
                    End If
                    ' Date checks apply only to flags. A date earlier than 1 January 1950, such as
                    ' an unset Date, counts as missing.
                    If .MessageType = EntityObjects.CLS_MessageInfo.eMessageType.Flag Then
                        'Fecha de Inicio del Flag
                        If Date.Compare(.InitialDate, #1/1/1950#) < 0 Then
                            Throw New Exception("No se especificó la fecha de inicio del Flag.")
                        End If
                        'Fecha final del Flag
                        If Date.Compare(.FinalDate, #1/1/1950#) < 0 Then
                            Throw New Exception("No se especificó la fecha final del Flag.")
                        End If
                        'Verificar que la fecha final sea mayor o igual que la fecha inicial
                        If Date.Compare(.InitialDate, .FinalDate) > 0 Then
                            .FinalDate = .InitialDate.AddMinutes(30)
                        End If
                    End If
                    isValid = True
                End With
            Else
                Throw New Exception("No se especificó ninguna información.")
            End If
            Return isValid
        Catch ex As Exception
            ' The original exception is replaced by a plain Exception whose text begins with this
            ' prefix, so its type and stack trace are lost. The text is also written to the
            ' console.
            Dim Message As String = String.Format("Error al validar la informacion del mensaje. {0}", ex.Message)
            Console.WriteLine(Message)
            Throw New Exception(Message)
        End Try
    End Function

    Public Function Delete(ByVal MessageId As Integer) As Integer
        Return _CLS_Message.Delete(MessageId)
    End Function

    Public Function GetFlagsByUser(ByVal UserId As Integer) As List(Of CLS_MessageInfo)
        Return _CLS_Message.GetFlagsByUser(UserId)
    End Function

    Public Function GetAllSendedMessageByUser(ByVal SenderId As Integer) As DataTable
        Return Me._CLS_Message.GetAllSendedMessageByUser(SenderId)
    End Function

    Public Function SetNotReaded(ByVal Id As Integer) As Integer
        Return Me._CLS_Message.SetNotReaded(Id)
    End Function

    ''' <summary>
    ''' Takes no filter argument, so which messages are removed depends entirely on the data layer.
    ''' </summary>
    Public Sub DeleteAllMessage()
        Me._CLS_Message.DeleteAllMessage()
    End Sub

    ''' <summary>
    ''' Elimina el registro de un mensaje enviado por el usuario
    ''' </summary>
    Public Function DeleteSendedMail(ByVal Id As Integer) As Integer
        Return Me._CLS_Message.DeleteSendedMail(Id)
    End Function

    ''' <summary>
    ''' Enviar por correo electrónico
    ''' </summary>
    Public Function SendByMail(ByVal SmtpServer As String, ByVal SmtpPort As String, ByVal SmtpLogin As String, ByVal SmtpPass As String, ByVal StrFrom As String, ByVal DisplayNameFrom As String, ByVal StrTo As List(Of String), ByVal StrSubject As String, ByVal StrMessage As String, ByVal HighPriority As Boolean, ByVal UseHTML As Boolean, ByVal AttachFileList As List(Of String), ByVal EnableSSL As Boolean) As Boolean
        ' Returns True when the send call completes. Any failure is rethrown as a plain Exception
        ' that carries only the original message text, so callers cannot catch specific SMTP
        ' exception types.
        Try
            EVRERA.BusinessLayer.CLS_Email.SendEmailMessage(SmtpServer, SmtpPort, SmtpLogin, SmtpPass, StrFrom, DisplayNameFrom, StrTo, StrSubject, StrMessage, HighPriority, UseHTML, AttachFileList, EnableSSL)
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

#End Region

#Region ""

    ''' <summary>
    ''' Created along with each business object. Every data call and the ConnectionString property
    ''' go through this single instance.
    ''' </summary>
    Private _CLS_Message As New DataLayer.CLS_Message

#End Region

End Class
End Namespace
