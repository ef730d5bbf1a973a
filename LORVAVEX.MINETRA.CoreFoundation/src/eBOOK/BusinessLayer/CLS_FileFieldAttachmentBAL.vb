Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Namespace eBook.BusinessLayer
''' <summary>
''' Business layer for attachments stored against a single field of a record. BookId, SectionType,
''' RowId and FieldName together identify the attachment. Save and UploadFile look up the file name
''' by these four values, insert when none is found and update otherwise.
''' </summary>
Public Class CLS_FileFieldAttachmentBAL
    Private _dao As New CLS_FileFieldAttachmentDAO

#Region "Public Properties"
    ''' <summary>
    ''' The connection string already was specified in the business class
    ''' </summary>
    ''' <returns>Returns the _dao.ConnectionString property</returns>
    Public Property ConnectionString() As String
        Get
            Return _dao.ConnectionString
        End Get
        Set(ByVal value As String)
            _dao.ConnectionString = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Return the file name of the file attachment represented by a cls_filefieldattach with the same Rowid, SectionType, BookId and Fieldname
    ''' </summary>
    ''' <param name="BookId">Book Id of the file to find</param>
    ''' <param name="SectionType">SectionType of the file to find</param>
    ''' <param name="RowId">Row Id of the file to find</param>
    ''' <param name="FieldName">Fieldname of the file to find</param>
    ''' <returns>
    ''' File name of the file that complies with the conditions
    ''' </returns>
    Public Function GetFileName(BookId As Integer, SectionType As String, _
                                RowId As Integer, FieldName As String) As String
        Return _dao.GetFileName(BookId, SectionType, RowId, FieldName)
    End Function

    ''' <summary>
    ''' Returns the file data represented by a cls_filefieldattach with the same Rowid, SectionType, BookId and Fieldname
    ''' </summary>
    ''' <param name="BookId">Book Id of the file to find</param>
    ''' <param name="SectionType">SectionType of the file to find</param>
    ''' <param name="RowId">Row Id of the file to find</param>
    ''' <param name="FieldName">Fieldname of the file to find</param>
    ''' <returns>
    ''' Array of Bytes that complies with the id conditions
    ''' </returns>
    Public Function GetFileData(BookId As Integer, SectionType As String, _
                                RowId As Integer, FieldName As String) As Byte()
        Return _dao.GetFileData(BookId, SectionType, RowId, FieldName)
    End Function

    ''' <summary>
    ''' Insert or Update the file field attachment represented by a CLS_FileFieldInfo.
    ''' </summary>
    ''' <param name="FileFieldInfo">Provide the CLS_FileFieldInfo of the file to loaded</param>
    ''' <returns>File Id of the file inserted/updated</returns>
    Public Function Save(FileFieldInfo As eBook.EntityObjects.CLS_FileFieldAttachInfo) As Integer
        Try
            ' FileConfigurationIsValid either returns True or throws, so reaching the branch below
            ' means every field passed validation.
            If FileConfigurationIsValid(FileFieldInfo) Then
                ' A Nothing or empty file name is taken to mean no attachment exists for these
                ' keys yet.
                If String.IsNullOrEmpty(GetFileName(FileFieldInfo.BookId, FileFieldInfo.SectionType, FileFieldInfo.RowId, FileFieldInfo.FieldName)) Then
                    Return _dao.Insert(FileFieldInfo)
                Else
                    _dao.Update(FileFieldInfo)
                    ' The returned Id is the caller's value, not one read back from the database,
                    ' so it is only meaningful if the caller set it.
                    Return FileFieldInfo.Id
                End If
            End If
        Catch ex As Exception
            ' Every failure, validation included, is rethrown as a plain Exception carrying only
            ' the formatted message. The original exception type and inner exception are not kept.
            Dim MsgError As String = String.Format(MsgLocalizedError.CLS_FileAttachmentBAL_006, ex.Message)
            Console.WriteLine(MsgError)
            Throw New Exception(MsgError)
        End Try
    End Function
    ''' <summary>
    ''' Validates if the values of FileAttachInfo are correct, if they aren't, throws an exception
    ''' </summary>
    ''' <param name="FileFieldInfo">eBook.EntityObjects.CLS_FileFieldAttachInfo</param>
    ''' <returns>true if are valid, if they aren't throws an exception</returns>
    Public Function FileConfigurationIsValid(FileFieldInfo As eBook.EntityObjects.CLS_FileFieldAttachInfo) As Boolean
        If FileFieldInfo Is Nothing Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_007)
        End If
        If FileFieldInfo.BookId <= 0 Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_008)
        End If
        If String.IsNullOrEmpty(FileFieldInfo.ContentType) Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_009)
        End If
        If String.IsNullOrEmpty(FileFieldInfo.FieldName) Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_010)
        End If
        If IsNothing(FileFieldInfo.FileData) OrElse FileFieldInfo.FileData.Length <= 0 Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_011)
        End If
        If String.IsNullOrEmpty(FileFieldInfo.FileName) Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_012)
        End If
        If FileFieldInfo.FileSize <= 0 Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_013)
        End If
        ' RowId, like BookId, must be 1 or more.
        If FileFieldInfo.RowId <= 0 Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_014)
        End If
        If String.IsNullOrEmpty(FileFieldInfo.SectionType) Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_015)
        End If
        If String.IsNullOrEmpty(FileFieldInfo.UserInitials) Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_016)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Delete a file attachment in the database represented by a cls_filefieldattach with the same Rowid, SectionType, BookId and Fieldname
    ''' </summary>
    ''' <param name="BookId">Book Id of the file to delete</param>
    ''' <param name="SectionType">SectionType of the file to delete</param>
    ''' <param name="RowId">Row Id of the file to delete</param>
    ''' <param name="FieldName">Fieldname of the file to delete</param>
    ''' <returns>File Id of the file deleted</returns>
    Public Function DeleteFile(BookId As Integer, SectionType As String, _
                               RowId As Integer, FieldName As String) As Integer
        ' Returns whatever the data layer's Delete reports.
        Return _dao.Delete(BookId, SectionType, RowId, FieldName)
    End Function

    ''' <summary>
    ''' Delete a file attachment in the database represented by its File Id.
    ''' </summary>
    ''' <param name="AttachmentId">File Id of the file to delete</param>
    ''' <returns>File Id of the file deleted</returns>
    Public Function DeleteFile(ByVal AttachmentId As Integer) As Integer
        Return _dao.Delete(AttachmentId)
    End Function

    ''' <summary>
    ''' Upload the file field attachment represented by a CLS_FileFieldInfo.
    ''' </summary>
    ''' <param name="BookId">BookId of the file to loaded</param>
    ''' <param name="SectionType">SectionType of the file to loaded</param>
    ''' <param name="RowId">RowId of the file to loaded</param>
    ''' <param name="FieldName">FieldName of the file to loaded</param>
    ''' <param name="UserInitials">UserInitials of the file to loaded</param>
    ''' <param name="FileFullName">Name of the file to loaded</param>
    ''' <returns>True if the file was deleted or processed</returns>
    Public Function UploadFile(BookId As Integer, SectionType As String, _
                               RowId As Integer, FieldName As String, _
                               UserInitials As String, FileFullName As String) As Boolean
        Dim fileData() As Byte
        Dim file As System.IO.FileInfo
        Dim infoFieldAttach As eBook.EntityObjects.CLS_FileFieldAttachInfo
        Dim idFieldAttach As String
        Try
            ' Key fields are validated before anything else, so even a delete request needs BookId
            ' and RowId above zero and non-empty SectionType and FieldName.
            If FieldConfigurationIsValid(BookId, SectionType, RowId, FieldName) Then
                ' A Nothing or empty file name deletes the current attachment for these keys
                ' instead of uploading, and reports success.
                If String.IsNullOrEmpty(FileFullName) Then
                    _dao.Delete(BookId, SectionType, RowId, FieldName)
                    Return True
                End If
                ' A path that does not exist, names a folder, or has no extension makes the method
                ' return False without raising an error.
                If IO.File.Exists(FileFullName) AndAlso IO.Path.HasExtension(FileFullName) Then
                    file = New System.IO.FileInfo(FileFullName)
                    If file.Exists Then
                        ' The existing-name lookup happens before the file is read and decides
                        ' insert versus update below.
                        idFieldAttach = GetFileName(BookId, SectionType, RowId, FieldName)
                        ' No size limit is applied here, unlike CLS_FileAttach.UploadFileData, and
                        ' the whole file is loaded into memory.
                        fileData = EVRERA.BusinessLayer.CLS_FileAccess.GetFileAsByteArray(file.FullName)
                        ' FileSize is taken from the bytes actually read, so it always matches
                        ' FileData here. UploadDate uses the local clock of the machine running
                        ' this code.
                        infoFieldAttach = _
                            New eBook.EntityObjects.CLS_FileFieldAttachInfo With {.BookId = BookId, _
                                                                   .ContentType = file.Extension, _
                                                                   .FieldName = FieldName, _
                                                                   .FileData = fileData, _
                                                                   .FileName = file.Name, _
                                                                   .FileSize = fileData.Length, _
                                                                   .RowId = RowId, _
                                                                   .SectionType = SectionType, _
                                                                   .UploadDate = Now(), _
                                                                   .UserInitials = UserInitials}
                        ' An empty UserInitials or a zero-byte file is only detected here, after
                        ' the file has been read.
                        If FileConfigurationIsValid(infoFieldAttach) Then
                            If String.IsNullOrEmpty(idFieldAttach) Then
                                _dao.Insert(infoFieldAttach)
                            Else
                                _dao.Update(infoFieldAttach)
                            End If
                        End If
                        ' True is returned once a record was inserted or updated.
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            Dim MsgError As String = String.Format(MsgLocalizedError.CLS_FileAttachmentBAL_017, ex.Message)
            Console.WriteLine(MsgError)
            Throw New Exception(MsgError)
        End Try
    End Function

    ''' <summary>
    ''' Validates if the values of Attachment Field are correct, if they aren't, throws an exception
    ''' </summary>
    ''' <param name="BookId">Book Id of the file to find</param>
    ''' <param name="SectionType">SectionType of the file to find</param>
    ''' <param name="RowId">Row Id of the file to find</param>
    ''' <param name="FieldName">Fieldname of the file to find</param>
    ''' <returns>true if are valid, if they aren't throws an exception</returns>
    Public Function FieldConfigurationIsValid(BookId As Integer, SectionType As String, RowId As Integer, FieldName As String) As Boolean
        If BookId <= 0 Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_018)
        End If
        If String.IsNullOrEmpty(SectionType) Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_019)
        End If
        If RowId <= 0 Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_020)
        End If
        If String.IsNullOrEmpty(FieldName) Then
            Throw New Exception(MsgLocalizedError.CLS_FileAttachmentBAL_021)
        End If
        Return True
    End Function
End Class
End Namespace
