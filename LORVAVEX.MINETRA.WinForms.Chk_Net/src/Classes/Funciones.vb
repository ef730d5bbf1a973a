Namespace Classes

    Public NotInheritable Class Funciones

        ''' <summary>
        ''' Where one migration step stands (ProcessStatus.Status).
        ''' </summary>
        Public Enum StatusProcess
            Pending
            InProcess
            Completed
            Failed
        End Enum

    End Class

End Namespace
