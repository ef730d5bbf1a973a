Namespace ABCP.DataLayer
''' <summary>
''' Login retries per machine, in BLOQUEO_EQUIPOS: one row per MAC address with its retry count
''' (INTENTOS) and the machine's description (INFO_EQUIPO).
''' </summary>
Public Class CLS_LockTable

#Region "Methods"

    Public Shared Function ExitsTable() As Boolean
        Return CInt(New CLS_BaseDataObject().ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE UPPER(TABLE_NAME) = @Table", {"@Table"}, {"BLOQUEO_EQUIPOS"})) > 0
    End Function

    ''' <summary>
    ''' 0 when the MAC address has no row.
    ''' </summary>
    Public Shared Function GetLoginRetries(ByVal MAC As String) As Integer
        Dim Retries As Object = New CLS_BaseDataObject().ExecuteScalar("SELECT INTENTOS FROM BLOQUEO_EQUIPOS WHERE MAC = @MAC", {"@MAC"}, {If(MAC, String.Empty)})
        If Retries Is Nothing OrElse IsDBNull(Retries) Then Return 0
        Return CInt(Retries)
    End Function

    Public Shared Function IncreaseLoginRetries(ByVal MAC As String, ByVal Info_Equipo As String) As Boolean
        Return SaveLoginRetries(MAC, Info_Equipo, "INTENTOS + 1", 1)
    End Function

    Public Shared Function ResetLoginRetries(ByVal MAC As String, ByVal Info_Equipo As String) As Boolean
        Return SaveLoginRetries(MAC, Info_Equipo, "0", 0)
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Updates the MAC address's row, or inserts it with FirstRetries when it has none.
    ''' </summary>
    Private Shared Function SaveLoginRetries(ByVal MAC As String, ByVal Info_Equipo As String, ByVal Retries As String, ByVal FirstRetries As Integer) As Boolean
        Dim Data As New CLS_BaseDataObject()
        Dim Names As String() = {"@MAC", "@Info_Equipo"}
        Dim Values As Object() = {If(MAC, String.Empty), If(Info_Equipo, String.Empty)}
        If Data.ExecuteNonQuery("UPDATE BLOQUEO_EQUIPOS SET INTENTOS = " & Retries & ", INFO_EQUIPO = @Info_Equipo WHERE MAC = @MAC", Names, Values) > 0 Then Return True
        Return Data.ExecuteNonQuery("INSERT INTO BLOQUEO_EQUIPOS (MAC, INFO_EQUIPO, INTENTOS) VALUES (@MAC, @Info_Equipo, " & FirstRetries & ")", Names, Values) > 0
    End Function

#End Region

End Class
End Namespace
