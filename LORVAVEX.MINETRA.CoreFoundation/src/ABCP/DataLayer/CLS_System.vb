Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.DataLayer
''' <summary>
''' Reads and writes the SISTEMAS rows, one per subsystem.
''' </summary>
Public Class CLS_System
    Inherits CLS_BaseDataObject

#Region "Methods"

    ''' <summary>
    ''' Looks up by primary key; GetSystem turns the result into an entity, so an Id with no row
    ''' gives Nothing rather than an exception.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_SystemInfo
        Return GetSystem(ExecuteDatatable("SELECT ID, CVESIS99, DESSIS99, DIRTRA99 FROM SISTEMAS WHERE ID = @Id", {"@Id"}, {Id}))
    End Function

    ''' <summary>
    ''' A Nothing code is sent as an empty string, so it matches rows whose CVESIS99 is empty. When
    ''' several rows share a code, GetSystem keeps only the first one the database returns.
    ''' </summary>
    Public Function GetEntityObject(ByVal Code As String) As CLS_SystemInfo
        Return GetSystem(ExecuteDatatable("SELECT ID, CVESIS99, DESSIS99, DIRTRA99 FROM SISTEMAS WHERE CVESIS99 = @Code", {"@Code"}, {If(Code, String.Empty)}))
    End Function

    ''' <summary>
    ''' Returns the new system's id.
    ''' </summary>
    Public Function Insert(ByVal SystemInfo As CLS_SystemInfo) As Integer
        With SystemInfo
            ' Both statements run in one batch so that SCOPE_IDENTITY returns the identity of this
            ' insert; CInt converts that numeric result. Nothing text fields are stored as empty
            ' strings.
            Return CInt(ExecuteScalar("INSERT INTO SISTEMAS (CVESIS99, DESSIS99, DIRTRA99) VALUES (@Code, @Description, @WorkingPath); SELECT SCOPE_IDENTITY()",
                                      {"@Code", "@Description", "@WorkingPath"}, {If(.Code, String.Empty), If(.Description, String.Empty), If(.WorkingPath, String.Empty)}))
        End With
    End Function

    ''' <summary>
    ''' Returns the number of rows updated.
    ''' </summary>
    Public Function Update(ByVal SystemInfo As CLS_SystemInfo) As Integer
        With SystemInfo
            ' Every column is overwritten from SystemInfo, with Nothing written as an empty
            ' string. An Id that matches no row updates nothing and returns 0.
            Return ExecuteNonQuery("UPDATE SISTEMAS SET CVESIS99 = @Code, DESSIS99 = @Description, DIRTRA99 = @WorkingPath WHERE ID = @Id",
                                   {"@Code", "@Description", "@WorkingPath", "@Id"}, {If(.Code, String.Empty), If(.Description, String.Empty), If(.WorkingPath, String.Empty), .Id})
        End With
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Only the first row is read. ToString turns a DBNull text column into an empty string, while
    ''' CInt on a DBNull ID would throw.
    ''' </summary>
    Private Function GetSystem(ByVal Table As DataTable) As CLS_SystemInfo
        If Table.Rows.Count = 0 Then Return Nothing
        Dim Row As DataRow = Table.Rows(0)
        Return New CLS_SystemInfo With {
            .Id = CInt(Row(CLS_SystemInfo.FieldName.Id)),
            .Code = Row(CLS_SystemInfo.FieldName.Code).ToString,
            .Description = Row(CLS_SystemInfo.FieldName.Description).ToString,
            .WorkingPath = Row(CLS_SystemInfo.FieldName.WorkingPath).ToString}
    End Function

#End Region

End Class
End Namespace
