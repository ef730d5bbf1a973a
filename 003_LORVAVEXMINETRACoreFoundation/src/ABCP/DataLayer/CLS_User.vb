Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports F = LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects.CLS_UserInfo.FieldName

Namespace ABCP.DataLayer
''' <summary>
''' Los usuarios del sistema, en la tabla USUARIOS.
''' </summary>
Public Class CLS_User
    Inherits CLS_BaseDataObject

    Private Const Columnas As String = "INICPW, NOMBREPW, LOGIN, PASET, PUESTO, NIVEL, DIAINI, DIAFIN, HORAINI, HORAFIN, DIAS, EMAIL, CODIGO, IDJEFE, USAR_EMAIL"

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

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_UserInfo
        Return FindBy(New CLS_UserInfo With {.Id = Id}).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Devuelve el Id del nuevo usuario.
    ''' </summary>
    Public Function Insert(ByVal UserInfo As CLS_UserInfo) As Integer
        Return CInt(ExecuteScalar("INSERT INTO USUARIOS (" & Columnas & ") VALUES (" & String.Join(", ", Nombres) & "); SELECT SCOPE_IDENTITY()", Nombres, Valores(UserInfo)))
    End Function

    Public Function Update(ByVal UserInfo As CLS_UserInfo) As Integer
        Dim Asignaciones As String = String.Join(", ", Nombres.Select(Function(n) n.Substring(1) & " = " & n))
        Return ExecuteNonQuery("UPDATE USUARIOS SET " & Asignaciones & " WHERE Id = @Id", Nombres.Concat({"@Id"}).ToArray(), Valores(UserInfo).Concat({UserInfo.Id}).ToArray())
    End Function

    ''' <summary>
    ''' Filtra por el Id y por cada texto que no esté vacío (iniciales, nombre, login, correo, código).
    ''' </summary>
    Public Function FindBy(ByVal UserInfo As CLS_UserInfo) As List(Of CLS_UserInfo)
        Dim Filtro As New List(Of String), Parametros As New List(Of String), Valores As New List(Of Object)
        If UserInfo.Id > 0 Then Filtro.Add("Id = @Id") : Parametros.Add("@Id") : Valores.Add(UserInfo.Id)
        For Each Campo In {(F.Initials, UserInfo.Initials), (F.Name, UserInfo.Name), (F.Login, UserInfo.Login), (F.Email, UserInfo.Email), (F.Code, UserInfo.Code)}
            If Not String.IsNullOrEmpty(Campo.Item2) Then Filtro.Add(Campo.Item1 & " = @" & Campo.Item1) : Parametros.Add("@" & Campo.Item1) : Valores.Add(Campo.Item2)
        Next
        Dim Sql As String = "SELECT Id, " & Columnas & " FROM USUARIOS" & If(Filtro.Count > 0, " WHERE " & String.Join(" AND ", Filtro), "") & " ORDER BY Id"
        Return ExecuteDatatable(Sql, Parametros.ToArray(), Valores.ToArray()).Rows.Cast(Of DataRow).Select(AddressOf Cargar).ToList()
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        Return ExecuteDatatable("SELECT Id, INICPW, NOMBREPW, LOGIN FROM USUARIOS ORDER BY INICPW", Nothing, Nothing)
    End Function

#End Region

#Region "Private"

    Private Shared ReadOnly Nombres As String() = Columnas.Split(","c).Select(Function(c) "@" & c.Trim()).ToArray()

    Private Shared Function Valores(ByVal U As CLS_UserInfo) As Object()
        Return {U.Initials, U.Name, U.Login, U.Password, U.PositionId, U.Level, U.InitialDay, U.FinalDay, U.InitialHour, U.FinalHour, U.Days, U.Email, U.Code, U.ChiefId, U.UseMail}
    End Function

    Private Shared Function Cargar(ByVal Fila As DataRow) As CLS_UserInfo
        Return New CLS_UserInfo With {.Id = CInt(Fila(F.Id)), .Initials = CStr(Fila(F.Initials)), .Name = CStr(Fila(F.Name)), .Login = CStr(Fila(F.Login)),
            .Password = CStr(Fila(F.Password)), .PositionId = CInt(Fila(F.PositionId)), .Level = CInt(Fila(F.Level)), .InitialDay = CShort(Fila(F.InitialDay)),
            .FinalDay = CShort(Fila(F.FinalDay)), .InitialHour = CDate(Fila(F.InitialHour)), .FinalHour = CDate(Fila(F.FinalHour)), .Days = CStr(Fila(F.Days)),
            .Email = CStr(Fila(F.Email)), .Code = CStr(Fila(F.Code)), .ChiefId = CInt(Fila(F.ChiefId)), .UseMail = CBool(Fila(F.UseEmail))}
    End Function

#End Region

End Class
End Namespace
