Imports LORVAVEX.MINETRA.CoreFoundation.CORP.EntityObjects

Namespace ABCP.DataLayer
''' <summary>
''' The projects each user (by initials) may or may not open, in PERMISOS_PROYECTO. PROJECTKEY holds
''' the project's id as text.
''' </summary>
Public Class CLS_ProjectPermit
    Inherits CLS_BaseDataObject

#Region "Methods"

    ''' <summary>
    ''' Project id (Integer) -> permitted (Boolean). Empty when the user has no rows.
    ''' </summary>
    Public Function GetProjectPermitions(ByVal Iniciales As String) As Hashtable
        Dim Permitions As New Hashtable
        For Each Row As DataRow In GetRows(Iniciales).Rows
            Permitions(CInt(Row(CLS_ProjectPermission_Info.FieldName.ProjectKey))) = CBool(Row(CLS_ProjectPermission_Info.FieldName.Permit))
        Next
        Return Permitions
    End Function

    ''' <summary>
    ''' Replaces the user's rows with one row per entry of ProjectPermitions (project id -> permitted).
    ''' </summary>
    Public Function SaveProjectPermitions(ByVal Iniciales As String, ByVal ProjectPermitions As Hashtable) As Boolean
        ExecuteNonQuery("DELETE FROM PERMISOS_PROYECTO WHERE INICIALES = @Iniciales", {"@Iniciales"}, {If(Iniciales, String.Empty)})
        If ProjectPermitions IsNot Nothing Then
            For Each Entry As DictionaryEntry In ProjectPermitions
                ExecuteNonQuery("INSERT INTO PERMISOS_PROYECTO (PROJECTKEY, INICIALES, PERMIT) VALUES (@ProjectKey, @Iniciales, @Permit)",
                                {"@ProjectKey", "@Iniciales", "@Permit"}, {Entry.Key.ToString, If(Iniciales, String.Empty), CBool(Entry.Value)})
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' The same rows as a list. The table holds no other project code than PROJECTKEY, so ProjectCode
    ''' is its text and ProjectId its number (0 when it is not one).
    ''' </summary>
    Public Function GetProjectPermitionsDbMinetra(ByVal Iniciales As String) As List(Of (ProjectCode As String, Permited As Boolean, ProjectId As Integer))
        Dim Permitions As New List(Of (ProjectCode As String, Permited As Boolean, ProjectId As Integer))
        For Each Row As DataRow In GetRows(Iniciales).Rows
            Dim ProjectKey As String = Row(CLS_ProjectPermission_Info.FieldName.ProjectKey).ToString
            Permitions.Add((ProjectKey, CBool(Row(CLS_ProjectPermission_Info.FieldName.Permit)), If(IsNumeric(ProjectKey), CInt(ProjectKey), 0)))
        Next
        Return Permitions
    End Function

#End Region

#Region "Private Methods"

    Private Function GetRows(ByVal Iniciales As String) As DataTable
        Return ExecuteDatatable("SELECT PROJECTKEY, PERMIT FROM PERMISOS_PROYECTO WHERE INICIALES = @Iniciales", {"@Iniciales"}, {If(Iniciales, String.Empty)})
    End Function

#End Region

End Class
End Namespace
