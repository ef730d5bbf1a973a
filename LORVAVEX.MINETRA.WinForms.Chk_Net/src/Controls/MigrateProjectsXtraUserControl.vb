Namespace Controls

    ''' <summary>
    ''' The project-migration screen. ProcessStatus names its steps and kinds of process.
    ''' </summary>
    Public Class MigrateProjectsXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl

        Public Enum StepProcess
            Start
            Process
            Finish
        End Enum

        Public Enum TypeProcess
            Files
            Database
        End Enum

    End Class

End Namespace
