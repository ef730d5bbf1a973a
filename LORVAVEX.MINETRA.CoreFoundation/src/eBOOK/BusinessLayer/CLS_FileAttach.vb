Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Namespace eBook.BusinessLayer
''' <summary>
''' Business wrapper over DataLayer.CLS_FileAttach. Each instance owns its own data-layer object,
''' and ConnectionString is stored on that object, so setting it here affects only this instance's
''' calls.
''' </summary>
Public Class CLS_FileAttach
    Private _objCLS_FileAttachDAL As New DataLayer.CLS_FileAttach
#Region "Public Properties"
    ''' <summary>
    ''' The connection string already was specified in the business class
    ''' </summary>
    ''' <returns>Returns the _objCLS_FileAttachDAL.ConnectionString property</returns>
    Public Property ConnectionString() As String
        Get
            Return _objCLS_FileAttachDAL.ConnectionString
        End Get
        Set(ByVal value As String)
            _objCLS_FileAttachDAL.ConnectionString = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Returns a file represented by a Program Section and a Section Id and also can return the file data
    ''' </summary>
    ''' <param name="ProgramSec">Provide the Program Section of the file</param>
    ''' <param name="SectionId">Provide the Section Id of the file</param>
    ''' <param name="IncludeFileData">Boolean that specifies if the File Data will be returned</param>
    ''' <returns>
    ''' An instance of the eBook.EntityObjects.Cls_FileAttachInfo represented by a Program Section and a Section Id
    ''' </returns>
    Public Function GetFileAttach(ByVal ProgramSec As String, ByVal SectionId As Integer, ByVal IncludeFileData As Boolean) As eBook.EntityObjects.CLS_FileAttachInfo
        Return _objCLS_FileAttachDAL.GetFileAttach(ProgramSec, SectionId, IncludeFileData)
    End Function
    ''' <summary>
    ''' Returns a file represented by a Program Sec and a Section Id
    ''' </summary>
    ''' <param name="ProgramSec">Program Sec. This value can not be null or empty, plus it must be exist on the Soft_Modules table</param>
    ''' <param name="SectionId">Section Id. This value can not be null or less than equal zero.</param>
    ''' <param name="IncludeFileData">Include file data. This boolean value determines if the procedure will return the data file.</param>
    ''' <param name="LastRecord">Las record, just if we want to obtain the last Item included in database with this filters</param>
    ''' <returns>An instance of the eBook.EntityObjects.Cls_FileAttachInfo represented by a Program Section and a Section Id</returns>
    ''' <remarks>This function inherits his functionality from the Data Layer. Check its documentation for more information.</remarks>
    Public Function GetFileAttach(ByVal ProgramSec As String, ByVal SectionId As Integer, ByVal IncludeFileData As Boolean, ByVal LastRecord As Boolean) As eBook.EntityObjects.CLS_FileAttachInfo
        Return _objCLS_FileAttachDAL.GetFileAttach(ProgramSec, SectionId, IncludeFileData, LastRecord)
    End Function
    ''' <summary>
    ''' Returns a file represented by an Id
    ''' </summary>
    ''' <param name="Id">Provide the Id of the file to bring</param>
    ''' <param name="IncludeFileData">Boolean that specifies if the File Data will be returned</param>
    ''' <returns>
    ''' An instance of the eBook.EntityObjects.Cls_FileAttachInfo represented by an Id
    ''' </returns>
    Public Function GetFileAttach(ByVal Id As Integer, ByVal IncludeFileData As Boolean) As eBook.EntityObjects.CLS_FileAttachInfo
        Return _objCLS_FileAttachDAL.GetFileAttach(Id, IncludeFileData)
    End Function
    ''' <summary>
    ''' Returns the file data represented by an Id
    ''' </summary>
    ''' <param name="Id">Provide the id of the file to bring</param>
    ''' <returns>
    ''' Array of Bytes that complies with the id conditions
    ''' </returns>
    Public Function GetFileData(ByVal Id As Integer) As Byte()
        Return _objCLS_FileAttachDAL.GetFileData(Id)
    End Function
    ''' <summary>
    ''' Returns the file data represented by a ProgramSec and an IdSec
    ''' </summary>
    ''' <param name="ProgramSec">Provide the Program Section of the file to bring</param>
    ''' <param name="IdSec">Provide the section id of the file to bring</param>
    ''' <returns>
    ''' Array of Bytes that complies with the Program Section and the Section Id
    ''' </returns>
    Public Function GetFileData(ByVal ProgramSec As String, ByVal IdSec As Integer) As Byte()
        Return _objCLS_FileAttachDAL.GetFileData(ProgramSec, IdSec, True)
    End Function
    ''' <summary>
    ''' When the InfoBook is passed take two decisions, first if the InfoBook will be passed to "Update" procedure,
    ''' it happens when the id is greater than zero, In the other hand will be passed to the Insert procedure. 
    ''' </summary>
    ''' <param name="FileAttachInfo">Represents the File info that will be passed</param>
    ''' <returns>
    ''' Returns the id of the inserted/updated FileInfo
    ''' </returns>
    Public Function Save(ByVal FileAttachInfo As eBook.EntityObjects.CLS_FileAttachInfo) As Integer
        Try
            ' An Id greater than zero means the record already exists. It is updated and the
            ' caller's Id is returned unchanged. Zero or negative Ids are inserted, and the id
            ' returned by Insert is passed back. A Nothing argument fails here and is logged and
            ' rethrown.
            If FileAttachInfo.Id > 0 Then
                _objCLS_FileAttachDAL.Update(FileAttachInfo)
                Return FileAttachInfo.Id
            Else
                Return _objCLS_FileAttachDAL.Insert(FileAttachInfo)
            End If

        Catch ex As Exception
            ' Errors are written to the console and rethrown to the caller. Nothing is swallowed.
            Console.WriteLine(String.Format("Error saving file. Message: {0}", ex.Message))
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Delete a file attachment represented by an Id
    ''' </summary>
    ''' <param name="Id">Provide the Id of the file to delete</param>
    Public Sub Delete(ByVal Id As Integer)
        _objCLS_FileAttachDAL.Delete(Id)
    End Sub
    ''' <summary>
    ''' Save the file attachment represented by a eBook.EntityObjects.CLS_FileAttachInfo in a Folder 
    ''' (with its original file name). 
    ''' </summary>
    ''' <param name="FileAttachInfo">File attachment to save</param>
    ''' <param name="Path">Folder to save the file</param>    
    ''' <returns>
    ''' File path: the path to the new file
    ''' </returns>
    Public Function DownloadFileData(ByVal FileAttachInfo As eBook.EntityObjects.CLS_FileAttachInfo, _
                           ByVal Path As String) As String
        Dim filepath As String = String.Empty
        Dim file As System.IO.FileInfo
        Dim _downloadPath As String = String.Empty

        Try
            ' A Nothing or whitespace-only folder raises "Undefined link for download" below. An
            ' empty FileName raises "File Id not found".
            If Path IsNot Nothing AndAlso Path.Trim <> String.Empty Then
                Path = Funciones.mod_path_(Path)

                If Not String.IsNullOrEmpty(FileAttachInfo.FileName) Then
                    If Not System.IO.Directory.Exists(Path) Then
                        System.IO.Directory.CreateDirectory(Path)
                    End If

                    ' Folder and file name are joined with no separator added here, so the folder
                    ' string must already end with one, e.g. "C:\Docs\" & "a.pdf".
                    filepath = Path & FileAttachInfo.FileName

                    file = New System.IO.FileInfo(filepath)

                    ' Data is loaded from the database by ProgramSec and IdSec when the caller
                    ' passed none or an empty array.
                    If FileAttachInfo.FileData Is Nothing OrElse FileAttachInfo.FileData.Length <= 0 Then
                        FileAttachInfo.FileData = GetFileData(FileAttachInfo.ProgramSec, FileAttachInfo.IdSec)
                    End If

                    If file.Exists = False Then
                        FileAttachInfo.FileData = GetFileData(FileAttachInfo.ProgramSec, FileAttachInfo.IdSec)

                        If FileAttachInfo.FileData IsNot Nothing Then EVRERA.BusinessLayer.CLS_FileAccess.WriteFile(filepath, FileAttachInfo.FileData)
                    Else
                        ' An existing file whose length equals FileSize is kept as is. Any
                        ' difference reloads the data and overwrites the file, skipping the write
                        ' when the reload comes back empty.
                        If file.Length <> FileAttachInfo.FileSize Then
                            FileAttachInfo.FileData = GetFileData(FileAttachInfo.ProgramSec, FileAttachInfo.IdSec)

                            If FileAttachInfo.FileData IsNot Nothing AndAlso FileAttachInfo.FileData.Length > 0 Then EVRERA.BusinessLayer.CLS_FileAccess.WriteFile(filepath, FileAttachInfo.FileData)
                        End If
                    End If

                    ' The path is returned even when no data was available to write, so callers
                    ' should not assume the file exists.
                    _downloadPath = filepath
                Else
                    Throw New Exception("File Id not found")
                End If
            Else
                Throw New Exception("Undefined link for download")
            End If

        Catch ex As Exception
            Console.WriteLine("Problem downloading File. Message:" & ex.Message)
            Throw ex
        End Try

        Return _downloadPath
    End Function
    ''' <summary>
    ''' Help table no include File Data
    ''' </summary>
    Public Function GetSimpleHelpTable() As DataTable
        Return _objCLS_FileAttachDAL.GetSimpleHelpTable
    End Function
    ''' <summary>
    ''' Set the File attached into instance of the eBook.Cls_FileAttachInfo class
    ''' </summary>
    ''' <param name="FileAttachInfo">Instance of type eBook.Cls_FileAttachInfo</param>
    ''' <param name="FileFullName">Full path of the file to load</param>
    ''' <returns>
    ''' Id of the Object created
    ''' </returns> 
    Public Function UploadFileData(ByVal FileAttachInfo As eBook.EntityObjects.CLS_FileAttachInfo, ByVal FileFullName As String) As Integer
        Dim filedata() As Byte
        Dim file As System.IO.FileInfo
        Dim filestream As System.IO.FileStream = Nothing

        Try
            file = New System.IO.FileInfo(FileFullName)

            If file.Exists Then
                filestream = New System.IO.FileStream(file.FullName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                filedata = New Byte(CInt(filestream.Length) - 1) {}
                filestream.Read(filedata, 0, CInt(filestream.Length))

                ' The limit is 10,485,760 bytes (10 × 1024 × 1024), and a file of exactly that
                ' size is accepted. The whole file has already been read into memory before this
                ' check.
                If filestream.Length > 10485760L Then
                    filestream.Close()
                    Throw New Exception("Archivo supera el tamaño máximo permitido.")
                Else
                    FileAttachInfo.FileName = file.Name
                    FileAttachInfo.FileData = filedata
                    ' FileInfo.Extension keeps the leading dot, so ContentType becomes e.g.
                    ' ".pdf". It is empty for a file without an extension.
                    FileAttachInfo.ContentType = file.Extension

                    filestream.Close()
                    ' Save inserts or updates according to FileAttachInfo.Id, so passing an object
                    ' with an Id above zero overwrites that record.
                    Return Save(FileAttachInfo)
                End If
            Else
                ' A missing file raises an exception, and no record is saved.
                Throw New Exception("Archivo no existe.")
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If filestream IsNot Nothing Then filestream.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns a collection of objects of eBook.EntityObjects.CLS_FileAttachInfo represented by Program Section and Id Section
    ''' </summary>
    ''' <param name="FileAttach">Represents the program sec, and the section id for the file.</param>
    ''' <returns>Collection of eBook.EntityObjects.CLS_FileAttachInfo objects.</returns>
    ''' <param name="IncludeFile">A boolean that specifies if you want the file information.</param>
    Public Function FindBy(ByVal FileAttach As eBook.EntityObjects.CLS_FileAttachInfo, ByVal IncludeFile As Boolean) As List(Of eBook.EntityObjects.CLS_FileAttachInfo)
        Return _objCLS_FileAttachDAL.FindBy(FileAttach, IncludeFile)
    End Function
    Public Function SimpleHelpFindBy(ByVal FileAttach As eBook.EntityObjects.CLS_FileAttachInfo) As List(Of eBook.EntityObjects.CLS_FileAttachInfo)
        Return _objCLS_FileAttachDAL.SimpleHelpFindBy(FileAttach)
    End Function

    Public Function UpdateTempCrystal(ByVal idEf_TemCrystal As Integer, ByVal filedata() As Byte) As Integer
        Try
            Return _objCLS_FileAttachDAL.UpdatedbEf_TempCrystal(idEf_TemCrystal, filedata)
        Catch ex As Exception
            ' Errors are logged to the console and rethrown.
            Console.WriteLine(String.Format("Error updating file. Message: {0}", ex.Message))
            Throw ex
        End Try
    End Function
End Class
End Namespace
