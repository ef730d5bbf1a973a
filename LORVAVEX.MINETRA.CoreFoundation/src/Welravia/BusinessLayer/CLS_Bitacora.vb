' Records audit-log entries and reads them back by forwarding each call to a data-layer object
' held per instance. The fullest PushBitacora overload writes the entry with the machine name,
' product name, form and element, then sends the same event to a statistics business object. The
' shorter user-based overloads fill in an empty form name or element 0 and route to that overload.
' Reports, existence checks, space usage and purging pass their date range or day count straight
' through.
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports CLS_USUARIO = LORVAVEX.EVRERA.Classes.CLS_ELEMENTO

Namespace Welravia.BusinessLayer
Public Class CLS_Bitacora

    ''' <summary>
    ''' Only the log data object receives this connection string; the statistics object declared at
    ''' the bottom of the class is not touched by the setter.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return LogData.ConnectionString
        End Get
        Set(ByVal value As String)
            LogData.ConnectionString = value
        End Set
    End Property

    <Obsolete("Función obsoleta")> _
    Public Function PushBitacora(UserId As Integer, LogType As CLS_BitacoraInfo.eType, LogMessage As String, StationName As String) As Integer
        Return LogData.PushBitacora(UserId, LogType, LogMessage, StationName)
    End Function

    <Obsolete("Función obsoleta")>
    Public Function PushBitacora(UserId As Integer, LogType As CLS_BitacoraInfo.eType, LogMessage As String) As Integer
        ' Fills the station name from the local machine name, so the entry records where the call
        ' ran.
        Return LogData.PushBitacora(UserId, LogType, LogMessage, SystemInformation.ComputerName)
    End Function

    ''' <summary>
    ''' The log row is written first and its id is what the caller gets back. If the statistics call
    ''' then throws, the exception reaches the caller with the log row already stored.
    ''' </summary>
    Public Function PushBitacora(User As CLS_USUARIO, LogType As CLS_BitacoraInfo.eType, LogMessage As String, formName As String, element As CLS_OptionTypeInfo.eMinetraElement) As Integer
        Dim lId = LogData.PushBitacora(User,
                                LogType,
                                LogMessage,
                                SystemInformation.ComputerName,
                                [GLOBAL].SateliteProductName,
                                formName,
                                element, "App")

        ' The project code is passed only when IsNumeric accepts it. For example, "12" is sent as
        ' is, while a value such as "A1" sends 0 instead.
        BitacoraEstadisticasBAL.PushBitacora(User,
                                              LogType,
                                              LogMessage,
                                              formName,
                                              element, If(IsNumeric([GLOBAL].CONFIG.ProjectCode), [GLOBAL].CONFIG.ProjectCode, 0))

        Return lId
    End Function

    Public Function PushBitacora(User As CLS_USUARIO, LogType As CLS_BitacoraInfo.eType, LogMessage As String, element As CLS_OptionTypeInfo.eMinetraElement) As Integer
        Return PushBitacora(User, LogType, LogMessage, String.Empty, element)
    End Function

    Public Function PushBitacora(User As CLS_USUARIO, LogType As CLS_BitacoraInfo.eType, LogMessage As String, formName As String) As Integer
        ' Passes 0 as the element value when the caller has none to give.
        Return PushBitacora(User, LogType, LogMessage, formName, 0)
    End Function

    Public Function PushBitacora(User As CLS_USUARIO, LogType As CLS_BitacoraInfo.eType, LogMessage As String) As Integer
        Return PushBitacora(User, LogType, LogMessage, String.Empty, 0)
    End Function

    Public Function GetSimpleReport(InitialDate As Date, FinalDate As Date) As DataTable
        Return LogData.GetSimpleReport(InitialDate, FinalDate)
    End Function

    Public Function GetSimpleReport(InitialDate As Date, FinalDate As Date, UserId As String) As DataTable
        Return LogData.GetSimpleReport(InitialDate, FinalDate, UserId)
    End Function

    Public Function ExisteEnBitacora(InitialDate As Date, FinalDate As Date, TipoBitacora As CLS_BitacoraInfo.eType) As Boolean
        Return LogData.ExisteEnBitacora(InitialDate, FinalDate, TipoBitacora)
    End Function

    Public Function GetBitacora(InitialDate As Date, FinalDate As Date, TipoBitacora As CLS_BitacoraInfo.eType, Mensaje As String) As List(Of CLS_BitacoraInfo)
        Return LogData.GetBitacora(InitialDate, FinalDate, TipoBitacora, Mensaje)
    End Function

    Public Function SpaceUsed(Dias As Integer) As Single
        Return LogData.SpaceUsed(Dias)
    End Function

    Public Function CleanBitacora(Dias As Integer) As Boolean
        Return LogData.CleanBitacora(Dias)
    End Function

    ''' <summary>
    ''' Created with the instance and used by every data call above; nothing reassigns it.
    ''' </summary>
    Private LogData As New DataLayer.CLS_Bitacora
    Private BitacoraEstadisticasBAL As New CLS_BitacoraEstadisticas_BAL

End Class
End Namespace
