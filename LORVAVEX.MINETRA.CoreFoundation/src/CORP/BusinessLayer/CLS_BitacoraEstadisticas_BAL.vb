Imports System.Windows.Forms
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.CORP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Corp.BusinessLayer
''' <summary>
''' The usage statistics of the activity log: one Corp_BitacoraEstadisticas row per entry, with the
''' project and the licence, not yet sent (Enviado 0, no attempts). Columns from
''' CLS_BitacoraEstadisticas_Info.FieldName.
''' </summary>
Public Class CLS_BitacoraEstadisticas_BAL

    ''' <summary>
    ''' Every insert of this instance goes through this one data object, so it uses whatever
    ''' connection string the object holds at the time of the call.
    ''' </summary>
    Private Data As New CLS_BaseDataObject

    ''' <summary>
    ''' Passes straight through to the data object, so setting it redirects every later PushBitacora
    ''' of this instance.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return Data.ConnectionString
        End Get
        Set(ByVal value As String)
            Data.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the new row's id.
    ''' </summary>
    Public Function PushBitacora(ByVal User As CLS_ELEMENTO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal FormName As String,
                                 ByVal Element As CLS_OptionTypeInfo.eMinetraElement, ByVal ProjectId As Integer) As Integer
        ' The two arrays pair each column with its value by position, so a new column needs its
        ' value at the same index. Nothing strings become empty strings. The station is this
        ' machine's name and the date is the local clock. Enviado False with 0 SendAttempts marks
        ' the row as unsent. The licence serial is empty both when CONFIG is Nothing and when its
        ' serial is. User must not be Nothing, because its Id, Iniciales and Login are read
        ' directly.
        Return Data.InsertRow("Corp_BitacoraEstadisticas",
            {CLS_BitacoraEstadisticas_Info.FieldName.UserId, CLS_BitacoraEstadisticas_Info.FieldName.CreationDate, CLS_BitacoraEstadisticas_Info.FieldName.LogType,
             CLS_BitacoraEstadisticas_Info.FieldName.Message, CLS_BitacoraEstadisticas_Info.FieldName.Station, CLS_BitacoraEstadisticas_Info.FieldName.ModuBita,
             CLS_BitacoraEstadisticas_Info.FieldName.FormBita, CLS_BitacoraEstadisticas_Info.FieldName.UsriniBita, CLS_BitacoraEstadisticas_Info.FieldName.ElmtBita,
             CLS_BitacoraEstadisticas_Info.FieldName.ProjectId, CLS_BitacoraEstadisticas_Info.FieldName.Enviado, CLS_BitacoraEstadisticas_Info.FieldName.SendAttempts,
             CLS_BitacoraEstadisticas_Info.FieldName.UsrNameBita, CLS_BitacoraEstadisticas_Info.FieldName.License},
            {User.Id, Now, CInt(LogType), If(LogMessage, String.Empty), SystemInformation.ComputerName, If([GLOBAL].SateliteProductName, String.Empty),
             If(FormName, String.Empty), If(User.Iniciales, String.Empty), CInt(Element), ProjectId, False, 0, If(User.Login, String.Empty),
             If([GLOBAL].CONFIG Is Nothing, String.Empty, If([GLOBAL].CONFIG.LicenseSerial, String.Empty))})
    End Function

End Class
End Namespace
