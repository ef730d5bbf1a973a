' Holds one message record as plain properties with no behavior, plus enums for its kind and read
' state and a nested FieldName class of string keys. Callers set and read the properties directly,
' and nothing here validates a value or ties one property to another. The FieldName keys line up
' with most properties, but the message body maps to five line keys rather than one.
Option Strict On
Option Explicit On

Namespace ABCP.EntityObjects
    Public Class CLS_MessageInfo
        Public Property Id As Integer
        ''' <summary>
        ''' Defaults to Message, since an unassigned enum property holds 0.
        ''' </summary>
        Public Property MessageType As eMessageType
        Public Property Status As eStatus
        Public Property DestinationId As Integer
        Public Property SenderName As String
        Public Property CreationDate As DateTime
        ''' <summary>
        ''' Creation date and hour are kept apart, the hour as free text; nothing here checks its
        ''' format or combines it with CreationDate.
        ''' </summary>
        Public Property CreationHour As String
        Public Property InitialDate As DateTime
        Public Property FinalDate As DateTime
        ''' <summary>
        ''' Every String property without an initializer starts as Nothing, not as an empty string.
        ''' </summary>
        Public Property Message As String
        Public Property SenderId As Integer
        Public Property NeedReadConfirmation As Boolean
        Public Property Asunto As String
        Public Property Ubicacion As String
        Public Property ScheduleCode As String
        Public Property ActivityId As Integer
        Public Property HTMLField As String
        Public Property IdConfirmationMessage As Integer
        Public Property DestinoMails As String
        Public Property IdHelp1 As Integer
        Public Property IdHelp2 As Integer
        Public Property IdHelp3 As Integer
        Public Property Ayuda1 As String
        Public Property Ayuda2 As String
        Public Property Ayuda3 As String
        Public Property InitialHour As String

        ''' <summary>
        ''' Values are set explicitly, so converting these members to Integer always yields 0, 1 or
        ''' 2.
        ''' </summary>
        Public Enum eMessageType
            Message = 0
            Flag = 1
            Mail = 2
        End Enum

        ''' <summary>
        ''' Read is 0, so a new instance reports Read until Status is assigned.
        ''' </summary>
        Public Enum eStatus
            Read = 0
            [New] = 1
        End Enum

        Public Class FieldName
            Public Const Id As String = "ID"
            ''' <summary>
            ''' Key for MessageType; this key and RequireConfirmation are named differently from
            ''' their properties.
            ''' </summary>
            Public Const Type As String = "MTIPO__77"
            Public Const Status As String = "MSTATUS77"
            Public Const DestinationId As String = "MCVEDES77"
            Public Const SenderName As String = "MNOMORI77"
            Public Const CreationDate As String = "MFHACAP77"
            Public Const CreationHour As String = "MHRACAP77"
            Public Const InitialDate As String = "MFHAINI77"
            Public Const FinalDate As String = "MFHAFIN77"
            ''' <summary>
            ''' Message has no single key; these five line keys stand for it, and nothing here
            ''' splits or joins the text.
            ''' </summary>
            Public Const MessageLine1 As String = "MLINEA177"
            Public Const MessageLine2 As String = "MLINEA277"
            Public Const MessageLine3 As String = "MLINEA377"
            Public Const MessageLine4 As String = "MLINEA477"
            Public Const MessageLine5 As String = "MLINEA577"
            Public Const SenderId As String = "MSENDER77"
            Public Const RequireConfirmation As String = "MCONFIRM77"
            Public Const Asunto As String = "mAsunto"
            Public Const Ubicacion As String = "mUbicacion"
            Public Const ScheduleCode As String = "ScheduleCode"
            Public Const ActivityId As String = "ActivityId"
            Public Const HTMLField As String = "HTMLField"
            Public Const IdConfirmationMessage As String = "MCIDCONFIRM77"

            Public Const DestinoMails As String = "DestinoMails"
            Public Const IdHelp1 As String = "IdHelp1"
            Public Const IdHelp2 As String = "IdHelp2"
            Public Const IdHelp3 As String = "IdHelp3"
            Public Const Ayuda1 As String = "Ayuda1"
            Public Const Ayuda2 As String = "Ayuda2"
            Public Const Ayuda3 As String = "Ayuda3"

            Public Const InitialHour As String = "MHORAINI"
        End Class
    End Class
End Namespace
