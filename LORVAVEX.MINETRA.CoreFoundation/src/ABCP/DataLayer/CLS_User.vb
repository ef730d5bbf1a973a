Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports F = LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects.CLS_UserInfo.FieldName

Namespace ABCP.DataLayer
''' <summary>
''' Los usuarios del sistema, en la tabla USUARIOS. Los super usuarios (CLS_SuperUser) tienen las
''' mismas columnas en SUPERUSUARIOS y usan las funciones compartidas de esta clase.
''' </summary>
Public Class CLS_User
    Inherits CLS_BaseDataObject

    Friend Shared ReadOnly Columnas As String() = {F.Initials, F.Name, F.Login, F.Password, F.PositionId, F.Level, F.InitialDay, F.FinalDay, F.InitialHour, F.FinalHour, F.Days, F.Email, F.Code, F.ChiefId, F.UseEmail}

#Region "Constructor"

    Public Sub New()
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' El usuario con ese login, o Nothing.
    ''' </summary>
    Public Function GetEntityObject(ByVal UserName As String) As CLS_UserInfo
        Return FindBy(New CLS_UserInfo With {.Login = UserName}).FirstOrDefault()
    End Function

    ''' <summary>
    ''' El usuario con ese Id, o Nothing (un Id de 0 o menos no nombra a ninguno).
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_UserInfo
        If Id <= 0 Then Return Nothing
        Return FindBy(New CLS_UserInfo With {.Id = Id}).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Devuelve el Id del nuevo usuario.
    ''' </summary>
    Public Function Insert(ByVal UserInfo As CLS_UserInfo) As Integer
        Return InsertRow("USUARIOS", Columnas, Valores(UserInfo))
    End Function

    Public Function Update(ByVal UserInfo As CLS_UserInfo) As Integer
        Return UpdateRow("USUARIOS", F.Id, UserInfo.Id, Columnas, Valores(UserInfo))
    End Function

    Public Function FindBy(ByVal UserInfo As CLS_UserInfo) As List(Of CLS_UserInfo)
        Return Buscar(Me, "USUARIOS", F.Id, Columnas, UserInfo).Rows.Cast(Of DataRow).Select(Function(Fila) Cargar(New CLS_UserInfo, Fila, F.Id)).ToList()
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        Return ExecuteDatatable("SELECT Id, INICPW, NOMBREPW, LOGIN FROM USUARIOS ORDER BY INICPW", Nothing, Nothing)
    End Function

#End Region

#Region "Shared with CLS_SuperUser"

    ''' <summary>
    ''' Los valores de Columnas, en su orden, de un CLS_UserInfo o CLS_SuperUserInfo.
    ''' </summary>
    Friend Shared Function Valores(ByVal U As Object) As Object()
        Return {U.Initials, U.Name, U.Login, U.Password, U.PositionId, U.Level, U.InitialDay, U.FinalDay, U.InitialHour, U.FinalHour, U.Days, U.Email, U.Code, U.ChiefId, U.UseMail}
    End Function

    Friend Shared Function Cargar(Of T)(ByVal U As T, ByVal Fila As DataRow, ByVal IdColumna As String) As T
        Dim Usuario As Object = U
        Usuario.Id = CInt(Fila(IdColumna)) : Usuario.Initials = CStr(Fila(F.Initials)) : Usuario.Name = CStr(Fila(F.Name)) : Usuario.Login = CStr(Fila(F.Login))
        Usuario.Password = CStr(Fila(F.Password)) : Usuario.PositionId = CInt(Fila(F.PositionId)) : Usuario.Level = CInt(Fila(F.Level))
        Usuario.InitialDay = CShort(Fila(F.InitialDay)) : Usuario.FinalDay = CShort(Fila(F.FinalDay)) : Usuario.InitialHour = CDate(Fila(F.InitialHour))
        Usuario.FinalHour = CDate(Fila(F.FinalHour)) : Usuario.Days = CStr(Fila(F.Days)) : Usuario.Email = CStr(Fila(F.Email)) : Usuario.Code = CStr(Fila(F.Code))
        Usuario.ChiefId = CInt(Fila(F.ChiefId)) : Usuario.UseMail = CBool(Fila(F.UseEmail))
        Return U
    End Function

    ''' <summary>
    ''' Filtra por el Id y por cada texto que no esté vacío (iniciales, nombre, login, correo, código).
    ''' </summary>
    Friend Shared Function Buscar(ByVal Datos As CLS_BaseDataObject, ByVal Tabla As String, ByVal IdColumna As String, ByVal Lista As String(), ByVal U As Object) As DataTable
        Dim Filtro As New List(Of String), Nombres As New List(Of String), Valores As New List(Of Object)
        If U.Id > 0 Then Filtro.Add(IdColumna & " = @Id") : Nombres.Add("@Id") : Valores.Add(U.Id)
        For Each Campo In {(F.Initials, CStr(U.Initials)), (F.Name, CStr(U.Name)), (F.Login, CStr(U.Login)), (F.Email, CStr(U.Email)), (F.Code, CStr(U.Code))}
            If Not String.IsNullOrEmpty(Campo.Item2) Then Filtro.Add(Campo.Item1 & " = @" & Campo.Item1) : Nombres.Add("@" & Campo.Item1) : Valores.Add(Campo.Item2)
        Next
        Dim Sql As String = "SELECT " & IdColumna & ", " & String.Join(", ", Lista) & " FROM " & Tabla & If(Filtro.Count > 0, " WHERE " & String.Join(" AND ", Filtro), "") & " ORDER BY " & IdColumna
        Return Datos.ExecuteDatatable(Sql, Nombres.ToArray(), Valores.ToArray())
    End Function

#End Region

End Class
End Namespace
