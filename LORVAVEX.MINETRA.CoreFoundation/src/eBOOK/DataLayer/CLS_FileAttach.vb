Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' The files attached to a record, FileAttach: one row per file, keyed by the program (ProgramSec)
''' and the record's id (IdSec), its columns named as CLS_FileAttachInfo's properties.
''' </summary>
Public Class CLS_FileAttach
    Inherits CLS_BaseDataObject

#Region "Variables"
    Private Const Columns As String = "Id, FileName, FileSize, AttachDate, ContentType, ProgramSec, IdSec"
    Private Shared ReadOnly WriteColumns As String() = {"FileName", "FileData", "FileSize", "AttachDate", "ContentType", "ProgramSec", "IdSec"}
#End Region

#Region "Métodos"
    ''' <summary>
    ''' The first file of the record (the last one with LastRecord); Nothing when it has none.
    ''' </summary>
    Public Function GetFileAttach(ByVal ProgramSec As String, ByVal SectionId As Integer, ByVal IncludeFileData As Boolean, Optional ByVal LastRecord As Boolean = False) As CLS_FileAttachInfo
        Dim Found As List(Of CLS_FileAttachInfo) = FindBy(New CLS_FileAttachInfo With {.ProgramSec = ProgramSec, .IdSec = SectionId}, IncludeFileData)
        Return If(LastRecord, Found.LastOrDefault(), Found.FirstOrDefault())
    End Function

    Public Function GetFileAttach(ByVal Id As Integer, ByVal IncludeFileData As Boolean) As CLS_FileAttachInfo
        Return FindBy(New CLS_FileAttachInfo With {.Id = Id}, IncludeFileData).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Nothing when there is no such file.
    ''' </summary>
    Public Function GetFileData(ByVal Id As Integer) As Byte()
        Return GetFileAttach(Id, True)?.FileData
    End Function

    Public Function GetFileData(ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal LastRecord As Boolean) As Byte()
        Return GetFileAttach(ProgramSec, IdSec, True, LastRecord)?.FileData
    End Function

    ''' <summary>
    ''' Returns the new file's Id. The size stored is that of the data, when there is data.
    ''' </summary>
    Public Function Insert(ByVal FileAttach As CLS_FileAttachInfo) As Integer
        Return InsertRow("FileAttach", WriteColumns, Values(FileAttach))
    End Function

    Public Function Update(ByVal FileAttach As CLS_FileAttachInfo) As Integer
        Return UpdateRow("FileAttach", "Id", FileAttach.Id, WriteColumns, Values(FileAttach))
    End Function

    Public Function Delete(ByVal Id As Integer) As Integer
        Return ExecuteNonQuery("DELETE FROM FileAttach WHERE Id = @Id", {"@Id"}, {Id})
    End Function

    ''' <summary>
    ''' The files matching the Id, FileName, ContentType, ProgramSec and IdSec that the criteria set,
    ''' in the order they were attached; their data only with IncludeFile.
    ''' </summary>
    Public Function FindBy(ByVal FileAttach As CLS_FileAttachInfo, ByVal IncludeFile As Boolean) As List(Of CLS_FileAttachInfo)
        Dim Criteria As New List(Of String) From {"1 = 1"}
        Dim Names As New List(Of String)
        Dim Values As New List(Of Object)
        Dim Add = Sub(Column As String, Value As Object)
                      Criteria.Add(Column & " = @" & Column)
                      Names.Add("@" & Column)
                      Values.Add(Value)
                  End Sub
        If FileAttach.Id <> 0 Then Add("Id", FileAttach.Id)
        If Not String.IsNullOrEmpty(FileAttach.FileName) Then Add("FileName", FileAttach.FileName)
        If Not String.IsNullOrEmpty(FileAttach.ContentType) Then Add("ContentType", FileAttach.ContentType)
        If Not String.IsNullOrEmpty(FileAttach.ProgramSec) Then Add("ProgramSec", FileAttach.ProgramSec)
        If FileAttach.IdSec <> 0 Then Add("IdSec", FileAttach.IdSec)
        Dim Rows As DataTable = ExecuteDatatable("SELECT " & Columns & If(IncludeFile, ", FileData", String.Empty) & " FROM FileAttach WHERE " &
                                                 String.Join(" AND ", Criteria) & " ORDER BY Id", Names.ToArray, Values.ToArray)
        Return (From Row As DataRow In Rows.Rows
                Select New CLS_FileAttachInfo With {.Id = CInt(Row("Id")), .FileName = Row("FileName").ToString, .FileSize = If(IsDBNull(Row("FileSize")), 0, CInt(Row("FileSize"))),
                    .AttachDate = If(IsDBNull(Row("AttachDate")), Date.MinValue, CDate(Row("AttachDate"))), .ContentType = Row("ContentType").ToString,
                    .ProgramSec = Row("ProgramSec").ToString, .IdSec = If(IsDBNull(Row("IdSec")), 0, CInt(Row("IdSec"))),
                    .FileData = If(IncludeFile AndAlso Not IsDBNull(Row("FileData")), CType(Row("FileData"), Byte()), Nothing)}).ToList()
    End Function

    ''' <summary>
    ''' The files, without their data, matching the criteria (as FindBy).
    ''' </summary>
    Public Function SimpleHelpFindBy(ByVal FileAttach As CLS_FileAttachInfo) As List(Of CLS_FileAttachInfo)
        Return FindBy(FileAttach, False)
    End Function

    ''' <summary>
    ''' Every file, without its data.
    ''' </summary>
    Public Function GetSimpleHelpTable() As DataTable
        Return ExecuteDatatable("SELECT " & Columns & " FROM FileAttach ORDER BY Id", Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Replaces the report file kept in Ef_TempCrystal under this Id; returns the rows updated.
    ''' </summary>
    Public Function UpdatedbEf_TempCrystal(ByVal idEf_TemCrystal As Integer, ByVal filedata() As Byte) As Integer
        Return ExecuteNonQuery("UPDATE Ef_TempCrystal SET FileData = @FileData WHERE Id = @Id", {"@FileData", "@Id"}, {filedata, idEf_TemCrystal})
    End Function
#End Region

#Region "Privados"
    Private Shared Function Values(ByVal FileAttach As CLS_FileAttachInfo) As Object()
        With FileAttach
            Return {.FileName, If(.FileData Is Nothing, CObj(DBNull.Value), .FileData), If(.FileData Is Nothing, .FileSize, .FileData.Length), .AttachDate, .ContentType, .ProgramSec, .IdSec}
        End With
    End Function
#End Region

End Class
End Namespace
