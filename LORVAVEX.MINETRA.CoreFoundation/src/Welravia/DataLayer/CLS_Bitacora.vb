Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA.Classes

Namespace Welravia.DataLayer
''' <summary>
''' The activity log (bitácora), one Welravia_Bitacora row per entry. Columns from
''' CLS_BitacoraInfo.FieldName.
''' </summary>
Public Class CLS_Bitacora
    Inherits CLS_BaseDataObject

    Private Const Table As String = "Welravia_Bitacora"

#Region "Methods"

    ''' <summary>
    ''' Returns the new entry's id.
    ''' </summary>
    Public Function PushBitacora(ByVal UserId As Integer, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal StationName As String) As Integer
        Return InsertRow(Table, {CLS_BitacoraInfo.FieldName.UserId, CLS_BitacoraInfo.FieldName.CreationDate, CLS_BitacoraInfo.FieldName.LogType, CLS_BitacoraInfo.FieldName.Message, CLS_BitacoraInfo.FieldName.Station},
                         {UserId, Now, CInt(LogType), If(LogMessage, String.Empty), If(StationName, String.Empty)})
    End Function

    ''' <summary>
    ''' The entry of a session user: its id, initials and login, the product (ModuBita's module is
    ''' the last argument; the product name goes in Version), the form and the element.
    ''' </summary>
    Public Function PushBitacora(ByVal User As CLS_ELEMENTO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal StationName As String,
                                 ByVal ProductName As String, ByVal FormName As String, ByVal Element As CLS_OptionTypeInfo.eMinetraElement, ByVal ModuleName As String) As Integer
        Return InsertRow(Table, {CLS_BitacoraInfo.FieldName.UserId, CLS_BitacoraInfo.FieldName.CreationDate, CLS_BitacoraInfo.FieldName.LogType, CLS_BitacoraInfo.FieldName.Message,
                                 CLS_BitacoraInfo.FieldName.Station, CLS_BitacoraInfo.FieldName.ModuBita, CLS_BitacoraInfo.FieldName.FormBita, CLS_BitacoraInfo.FieldName.UsriniBita,
                                 CLS_BitacoraInfo.FieldName.ElmtBita, CLS_BitacoraInfo.FieldName.Version, CLS_BitacoraInfo.FieldName.UsrNameBita},
                         {User.Id, Now, CInt(LogType), If(LogMessage, String.Empty), If(StationName, String.Empty), If(ModuleName, String.Empty), If(FormName, String.Empty),
                          If(User.Iniciales, String.Empty), CInt(Element), If(ProductName, String.Empty), If(User.Login, String.Empty)})
    End Function

    ''' <summary>
    ''' The entries from InitialDate to the end of FinalDate's day, oldest first.
    ''' </summary>
    Public Function GetSimpleReport(ByVal InitialDate As Date, ByVal FinalDate As Date) As DataTable
        Return ExecuteDatatable("SELECT * FROM " & Table & " WHERE FhaBita >= @Desde AND FhaBita < @Hasta ORDER BY FhaBita, Id",
                                {"@Desde", "@Hasta"}, {InitialDate.Date, FinalDate.Date.AddDays(1)})
    End Function

    Public Function GetSimpleReport(ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal UserId As String) As DataTable
        Return ExecuteDatatable("SELECT * FROM " & Table & " WHERE FhaBita >= @Desde AND FhaBita < @Hasta AND UserBita = @UserId ORDER BY FhaBita, Id",
                                {"@Desde", "@Hasta", "@UserId"}, {InitialDate.Date, FinalDate.Date.AddDays(1), CInt(UserId)})
    End Function

    Public Function ExisteEnBitacora(ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal TipoBitacora As CLS_BitacoraInfo.eType) As Boolean
        Return GetBitacora(InitialDate, FinalDate, TipoBitacora, String.Empty).Count > 0
    End Function

    ''' <summary>
    ''' The entries of one type in the range whose message holds Mensaje (every one when it is empty).
    ''' </summary>
    Public Function GetBitacora(ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal TipoBitacora As CLS_BitacoraInfo.eType, ByVal Mensaje As String) As List(Of CLS_BitacoraInfo)
        Dim Rows As DataTable = ExecuteDatatable("SELECT * FROM " & Table & " WHERE FhaBita >= @Desde AND FhaBita < @Hasta AND TipoBita = @Tipo AND DescBita LIKE @Mensaje ORDER BY FhaBita, Id",
                                                 {"@Desde", "@Hasta", "@Tipo", "@Mensaje"}, {InitialDate.Date, FinalDate.Date.AddDays(1), CInt(TipoBitacora), "%" & Mensaje & "%"})
        Dim Entries As New List(Of CLS_BitacoraInfo)
        For Each Row As DataRow In Rows.Rows
            Entries.Add(New CLS_BitacoraInfo With {
                .Id = CInt(Row(CLS_BitacoraInfo.FieldName.Id)),
                .UserId = CInt(Row(CLS_BitacoraInfo.FieldName.UserId)),
                .CreationDate = CDate(Row(CLS_BitacoraInfo.FieldName.CreationDate)),
                .LogType = CType(CInt(Row(CLS_BitacoraInfo.FieldName.LogType)), CLS_BitacoraInfo.eType),
                .Message = Row(CLS_BitacoraInfo.FieldName.Message).ToString,
                .Station = Row(CLS_BitacoraInfo.FieldName.Station).ToString,
                .ModuBita = Row(CLS_BitacoraInfo.FieldName.ModuBita).ToString,
                .FormBita = Row(CLS_BitacoraInfo.FieldName.FormBita).ToString,
                .UsriniBita = Row(CLS_BitacoraInfo.FieldName.UsriniBita).ToString,
                .ElmtBita = If(IsDBNull(Row(CLS_BitacoraInfo.FieldName.ElmtBita)), 0, CInt(Row(CLS_BitacoraInfo.FieldName.ElmtBita))),
                .Version = Row(CLS_BitacoraInfo.FieldName.Version).ToString,
                .UsrNameBita = Row(CLS_BitacoraInfo.FieldName.UsrNameBita).ToString})
        Next
        Return Entries
    End Function

    ''' <summary>
    ''' Megabytes held by the messages of the entries older than Dias days, which CleanBitacora(Dias)
    ''' would free.
    ''' </summary>
    Public Function SpaceUsed(ByVal Dias As Integer) As Single
        Return CSng(ExecuteScalar("SELECT ISNULL(SUM(LEN(DescBita)), 0) FROM " & Table & " WHERE FhaBita < @Hasta", {"@Hasta"}, {Today.AddDays(-Dias)})) / (1024 * 1024)
    End Function

    ''' <summary>
    ''' Deletes the entries older than Dias days.
    ''' </summary>
    Public Function CleanBitacora(ByVal Dias As Integer) As Boolean
        ExecuteNonQuery("DELETE FROM " & Table & " WHERE FhaBita < @Hasta", {"@Hasta"}, {Today.AddDays(-Dias)})
        Return True
    End Function

#End Region

End Class
End Namespace
