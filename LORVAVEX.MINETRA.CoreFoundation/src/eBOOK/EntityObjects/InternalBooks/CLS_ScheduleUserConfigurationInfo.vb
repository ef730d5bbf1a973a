' Holds one user's schedule display settings: the visible hour range, slot interval, days of
' anticipation, whether expired activities show, a duration, text and background colour for each
' activity state, and view options. FieldName supplies the string key paired with each property of
' the same name.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_ScheduleUserConfigurationInfo

#Region "Propiedades"

        ''' <summary>
        ''' Each constant is the key for the property of the same name below. The colour keys share
        ''' a prefix per role (CDUR, CTEX, CFON) and add one letter per state, with no letter for
        ''' the base state.
        ''' </summary>
        Public Class FieldName

            Public Const InitialHour As String = "HINI"
            Public Const FinalHour As String = "HFIN"
            Public Const Interval As String = "INTER"
            Public Const AnticipationDays As String = "DANT"
            Public Const ViewExpiredActivities As String = "PVEN"

            Public Const DurationColor As String = "CDUR"
            Public Const TextColor As String = "CTEX"
            Public Const BackgroundColor As String = "CFON"

            Public Const DurationInProcessColor As String = "CDURP"
            Public Const TextInProcessColor As String = "CTEXP"
            Public Const BackgroundInProcessColor As String = "CFONP"

            Public Const DurationFinishedColor As String = "CDURT"
            Public Const TextFinishedColor As String = "CTEXT"
            Public Const BackgroundFinishedColor As String = "CFONT"


            Public Const DurationCancelledColor As String = "CDURC"
            Public Const TextCancelledColor As String = "CTEXC"
            Public Const BackgroundCancelledColor As String = "CFONC"

            Public Const DurationFinalizadoColor As String = "CDURF"
            Public Const TextFinalizadoColor As String = "CTEXF"
            Public Const BackgroundFinalizadoColor As String = "CFONF"

            Public Const GroupType As String = "GroupType"
            Public Const ActiveViewType As String = "ActiveViewType"
            Public Const SnapToCells As String = "SnapToCells"
            Public Const WorkTimeOnly As String = "WorkTimeOnly"
            Public Const CalendarLocation As String = "CalendarLocation"
            Public Const AllowShowMultiSchedule As String = "AllowShowMultiSchedule"
            Public Const AllowScheduleChange As String = "AllowScheduleChange"

        End Class

        ''' <summary>
        ''' Hours are kept as plain strings, and this class does no parsing or range check on them.
        ''' </summary>
        Public Property InitialHour As String
        Public Property FinalHour As String
        Public Property Interval As Integer
        Public Property AnticipationDays As Integer
        Public Property ViewExpiredActivities As Boolean

        ''' <summary>
        ''' An unset colour keeps the structure default, Color.Empty, not any visible colour.
        ''' </summary>
        Public Property DurationColor As System.Drawing.Color
        Public Property TextColor As System.Drawing.Color
        Public Property BackgroundColor As System.Drawing.Color

        Public Property DurationInProcessColor As System.Drawing.Color
        Public Property TextInProcessColor As System.Drawing.Color
        Public Property BackgroundInProcessColor As System.Drawing.Color

        Public Property DurationFinishedColor As System.Drawing.Color
        Public Property TextFinishedColor As System.Drawing.Color
        Public Property BackgroundFinishedColor As System.Drawing.Color

        Public Property DurationCancelledColor As System.Drawing.Color
        Public Property TextCancelledColor As System.Drawing.Color
        Public Property BackgroundCancelledColor As System.Drawing.Color

        Public Property DurationFinalizadoColor As System.Drawing.Color
        Public Property TextFinalizadoColor As System.Drawing.Color
        Public Property BackgroundFinalizadoColor As System.Drawing.Color

        ''' <summary>
        ''' These are plain integer codes that start at 0, and no range is enforced here.
        ''' </summary>
        Public Property GroupType As Integer = 0
        Public Property ActiveViewType As Integer = 0

        Public Property WorkTimeOnly As Boolean
        ''' <summary>
        ''' SnapToCells is an Integer, unlike the Boolean flags around it, so it can hold more than
        ''' two values.
        ''' </summary>
        Public Property SnapToCells As Integer
        Public Property CalendarLocation As Integer
        Public Property AllowShowMultiSchedule As Boolean
        Public Property AllowScheduleChange As Boolean

#End Region

    End Class
End Namespace
