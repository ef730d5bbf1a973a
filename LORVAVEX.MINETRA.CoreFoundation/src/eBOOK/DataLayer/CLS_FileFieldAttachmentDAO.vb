Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' The files attached to one field of a record, FileFieldAttach: one row per book, section, row and
''' field, its columns named as CLS_FileFieldAttachInfo's properties.
''' </summary>
Public Class CLS_FileFieldAttachmentDAO
    Inherits CLS_BaseDataObject

#Region "Variables"
    Private Const KeyCriteria As String = " WHERE BookId = @BookId AND SectionType = @SectionType AND RowId = @RowId AND FieldName = @FieldName"
    Private Shared ReadOnly KeyNames As String() = {"@BookId", "@SectionType", "@RowId", "@FieldName"}
    Private Shared ReadOnly WriteColumns As String() = {"FileName", "FileSize", "FileData", "UploadDate", "ContentType", "BookId", "SectionType", "RowId", "UserInitials", "FieldName"}
#End Region

#Region "Métodos"
    ''' <summary>
    ''' String.Empty when the field has no file.
    ''' </summary>
    Public Function GetFileName(ByVal BookId As Integer, ByVal SectionType As String, ByVal RowId As Integer, ByVal FieldName As String) As String
        Dim Found As Object = ExecuteScalar("SELECT FileName FROM FileFieldAttach" & KeyCriteria, KeyNames, {BookId, SectionType, RowId, FieldName})
        Return If(Found Is Nothing OrElse IsDBNull(Found), String.Empty, CStr(Found))
    End Function

    ''' <summary>
    ''' Nothing when the field has no file.
    ''' </summary>
    Public Function GetFileData(ByVal BookId As Integer, ByVal SectionType As String, ByVal RowId As Integer, ByVal FieldName As String) As Byte()
        Dim Found As Object = ExecuteScalar("SELECT FileData FROM FileFieldAttach" & KeyCriteria, KeyNames, {BookId, SectionType, RowId, FieldName})
        Return If(Found Is Nothing OrElse IsDBNull(Found), Nothing, CType(Found, Byte()))
    End Function

    ''' <summary>
    ''' Returns the new attachment's Id.
    ''' </summary>
    Public Function Insert(ByVal FileField As CLS_FileFieldAttachInfo) As Integer
        Return InsertRow("FileFieldAttach", WriteColumns, Values(FileField))
    End Function

    ''' <summary>
    ''' Rewrites the attachment of the field's book, section, row and field; returns the rows updated.
    ''' </summary>
    Public Function Update(ByVal FileField As CLS_FileFieldAttachInfo) As Integer
        Return ExecuteNonQuery("UPDATE FileFieldAttach SET " & String.Join(", ", WriteColumns.Select(Function(Column) "[" & Column & "] = @" & Column)) & KeyCriteria,
                               WriteColumns.Select(Function(Column) "@" & Column).ToArray(), Values(FileField))
    End Function

    ''' <summary>
    ''' Returns the rows deleted.
    ''' </summary>
    Public Function Delete(ByVal BookId As Integer, ByVal SectionType As String, ByVal RowId As Integer, ByVal FieldName As String) As Integer
        Return ExecuteNonQuery("DELETE FROM FileFieldAttach" & KeyCriteria, KeyNames, {BookId, SectionType, RowId, FieldName})
    End Function

    Public Function Delete(ByVal Id As Integer) As Integer
        Return ExecuteNonQuery("DELETE FROM FileFieldAttach WHERE Id = @Id", {"@Id"}, {Id})
    End Function
#End Region

#Region "Privados"
    Private Shared Function Values(ByVal FileField As CLS_FileFieldAttachInfo) As Object()
        With FileField
            Return {.FileName, .FileSize, .FileData, .UploadDate, .ContentType, .BookId, .SectionType, .RowId, .UserInitials, .FieldName}
        End With
    End Function
#End Region

End Class
End Namespace
