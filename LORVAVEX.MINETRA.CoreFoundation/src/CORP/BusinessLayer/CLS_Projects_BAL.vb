Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Corp.BusinessLayer
''' <summary>
''' The projects of the corporate database (DbMinetra), which holds every project: Corp_Projects, one
''' row per project, its columns named as CLS_ProjectInfo.FieldName. The CONFIG* columns hold the
''' project's Welravia (configuration) database.
''' </summary>
Public Class CLS_Projects_BAL

#Region "Variables"
    ''' <summary>
    ''' Column, property.
    ''' </summary>
    Private Shared ReadOnly Columns As String(,) = {
        {CLS_ProjectInfo.FieldName.Id, "Id"}, {CLS_ProjectInfo.FieldName.CreationDate, "CreationDate"},
        {CLS_ProjectInfo.FieldName.ProjectKey, "ProjectKey"}, {CLS_ProjectInfo.FieldName.ProjectCode, "ProjectCode"},
        {CLS_ProjectInfo.FieldName.ProjectName, "ProjectName"}, {CLS_ProjectInfo.FieldName.EbookServer, "EbookServer"},
        {CLS_ProjectInfo.FieldName.EbookDatabase, "EbookDatabase"}, {CLS_ProjectInfo.FieldName.EbookUser, "EbookUser"},
        {CLS_ProjectInfo.FieldName.EbookPassword, "EbookPassword"}, {CLS_ProjectInfo.FieldName.ConfigServer, "WelraviaServer"},
        {CLS_ProjectInfo.FieldName.ConfigDatabase, "WelraviaDatabase"}, {CLS_ProjectInfo.FieldName.ConfigUser, "WelraviaUser"},
        {CLS_ProjectInfo.FieldName.ConfigPassword, "WelraviaPassword"}, {CLS_ProjectInfo.FieldName.PasswordServer, "PasswordServer"},
        {CLS_ProjectInfo.FieldName.PasswordDatabase, "PasswordDatabase"}, {CLS_ProjectInfo.FieldName.PasswordUser, "PasswordUser"},
        {CLS_ProjectInfo.FieldName.PasswordPassword, "PasswordPassword"}, {CLS_ProjectInfo.FieldName.MinetraServer, "MinetraServer"},
        {CLS_ProjectInfo.FieldName.MinetraDatabase, "MinetraDatabase"}, {CLS_ProjectInfo.FieldName.MinetraUser, "MinetraUser"},
        {CLS_ProjectInfo.FieldName.MinetraPassword, "MinetraPassword"}, {CLS_ProjectInfo.FieldName.LicenseObjectId, "LicenseObjectId"},
        {CLS_ProjectInfo.FieldName.LicenseSerial, "LicenseSerial"}, {CLS_ProjectInfo.FieldName.Consecutivo, "Consecutivo"},
        {CLS_ProjectInfo.FieldName.ExeVersion, "Exe_Version"}}
#End Region

#Region "Métodos"
    ''' <summary>
    ''' From the corporate database of [GLOBAL].CONFIG_CORP; Nothing when there is no such project.
    ''' </summary>
    Public Shared Function GetProject(ByVal ProjectId As Integer) As CLS_ProjectInfo
        ' The connection comes from [GLOBAL].CONFIG_CORP, so that object must already be set when
        ' this is called.
        Return GetProject(ProjectId, [GLOBAL].CONFIG_CORP.DbMinetraConnectionString)
    End Function

    ''' <summary>
    ''' FirstOrDefault gives Nothing when no row matches. With ProjectId 0, though, GetProjects
    ''' returns every project, so this overload gives the one with the lowest CVE_ENC instead of
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetProject(ByVal ProjectId As Integer, ByVal MinetraCorpConnection As String) As CLS_ProjectInfo
        Return GetProjects(MinetraCorpConnection, ProjectId).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The project of this id, or every project when the id is 0.
    ''' </summary>
    Friend Shared Function GetProjects(ByVal MinetraCorpConnection As String, ByVal ProjectId As Integer) As List(Of CLS_ProjectInfo)
        ' Each call builds its own data object bound to the given connection, so no connection
        ' state is shared between calls.
        Dim Data As New CLS_BaseDataObject With {.ConnectionString = MinetraCorpConnection}
        ' The "@Id = 0" condition lets one statement serve both cases. With ProjectId 5, only
        ' CVE_ENC 5 matches. With 0, the condition is true for every row, so all projects come
        ' back, ordered by CVE_ENC.
        Dim Rows As DataTable = Data.ExecuteDatatable("SELECT * FROM Corp_Projects WHERE CVE_ENC = @Id OR @Id = 0 ORDER BY CVE_ENC", {"@Id"}, {ProjectId})
        Dim Projects As New List(Of CLS_ProjectInfo)
        For Each Row As DataRow In Rows.Rows
            Dim Project As New CLS_ProjectInfo
            ' Row i of Columns holds the column name at (i, 0) and the property name at (i, 1).
            ' CallByName sets that property late-bound, so the ConfigServer column fills
            ' WelraviaServer. A DBNull value is skipped and leaves the property at its default.
            ' Columns from SELECT * that aren't listed are ignored, and a listed column absent
            ' from the result makes Row(...) throw.
            For i As Integer = 0 To Columns.GetLength(0) - 1
                If Not IsDBNull(Row(Columns(i, 0))) Then CallByName(Project, Columns(i, 1), CallType.Set, Row(Columns(i, 0)))
            Next
            ' Projects are added in query order, so the list follows CVE_ENC.
            Projects.Add(Project)
        Next
        Return Projects
    End Function
#End Region

End Class
End Namespace
