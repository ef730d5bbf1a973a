' Carries descriptive data for a training item; CreationDate is held as text rather than Date, so
' any date parsing is left to callers.
Namespace Chk_Net.EntityObjects
    Public Class CLS_TrainingSatelliteInfo
        Public Property ProgramCode As String
        Public Property Description As String

        Public Property CreationDate As String
        Public Property TrainingProject As Integer
        Public Property TrainingProjectVersion As String
        Public Property UrlTrainingVideo As String
    End Class

End Namespace
