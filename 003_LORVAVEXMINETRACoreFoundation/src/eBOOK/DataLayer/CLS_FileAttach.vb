Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' The files attached to a record, FileAttach: one row per file, keyed by the program (ProgramSec)
''' and the record's id (IdSec), its columns named as CLS_FileAttachInfo's properties. So far the
''' search that CLS_Book uses.
''' </summary>
Public Class CLS_FileAttach
    Inherits CLS_BaseDataObject

#Region "Métodos"
    ''' <summary>
    ''' The files, without their data, matching the Id, FileName, ContentType, ProgramSec and IdSec
    ''' that the criteria set, in the order they were attached.
    ''' </summary>
    Public Function SimpleHelpFindBy(ByVal FileAttach As CLS_FileAttachInfo) As List(Of CLS_FileAttachInfo)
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
        Dim Rows As DataTable = ExecuteDatatable("SELECT Id, FileName, FileSize, AttachDate, ContentType, ProgramSec, IdSec FROM FileAttach WHERE " &
                                                 String.Join(" AND ", Criteria) & " ORDER BY Id", Names.ToArray, Values.ToArray)
        Return (From Row As DataRow In Rows.Rows
                Select New CLS_FileAttachInfo With {.Id = CInt(Row("Id")), .FileName = Row("FileName").ToString, .FileSize = If(IsDBNull(Row("FileSize")), 0, CInt(Row("FileSize"))),
                    .AttachDate = If(IsDBNull(Row("AttachDate")), Date.MinValue, CDate(Row("AttachDate"))), .ContentType = Row("ContentType").ToString,
                    .ProgramSec = Row("ProgramSec").ToString, .IdSec = If(IsDBNull(Row("IdSec")), 0, CInt(Row("IdSec")))}).ToList()
    End Function
#End Region

End Class
End Namespace
