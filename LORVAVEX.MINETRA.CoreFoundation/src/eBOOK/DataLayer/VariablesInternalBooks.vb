Namespace eBOOK.DataLayer
''' <summary>
''' Column names of the internal books' header tables, as their data layers read and write them.
''' </summary>
Public NotInheritable Class VariablesInternalBooks

    ''' <summary>
    ''' The id, key, name and description columns of the integrator's configuration book (eIntegratorConfig).
    ''' </summary>
    Public NotInheritable Class Field
        Public Const Id As String = "Id"
        Public Const Clave As String = "EK_EIntegratorConfig"
        Public Const Nombre As String = "EN_EIntegratorConfig"
        Public Const Descripcion As String = "ED_EIntegratorConfig"
    End Class

    ''' <summary>
    ''' The other columns of the integrator's configuration book (eIntegratorConfig).
    ''' </summary>
    Public NotInheritable Class IntegratorConfig
        Public Const ShowEmailButton As String = "EO_EIntegratorConfig"
        Public Const SummaryTypeNum As String = "EO_IsSummary"
        Public Const UseSchedule As String = "EO_UseSchedule"
        Public Const Book As String = "EC_Book"
        Public Const View As String = "EC_View"
        Public Const Schedule As String = "EC_EProcessSchedule"
        Public Const AddProcessId As String = "EN_EIdProcesadorAlta"
        Public Const EditProcessId As String = "EN_EIdProcesadorEdicion"
        Public Const DeleteProcessId As String = "EN_EIdProcesadorBaja"
        Public Const RefreshDataTime As String = "EN_ERefreshDataEvery"
    End Class

End Class
End Namespace
