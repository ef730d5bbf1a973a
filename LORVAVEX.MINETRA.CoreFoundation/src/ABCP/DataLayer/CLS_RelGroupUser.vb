Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.DataLayer
''' <summary>
''' Los grupos de cada usuario, en la tabla REL_GRUPO_USUARIO; la clave de cada grupo está en GRUPOS.
''' </summary>
Public Class CLS_RelGroupUser
    Inherits CLS_BaseDataObject

#Region "Constructor"

    Public Sub New(ByVal ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub

#End Region

#Region "Methods"

    Public Function Insert(ByVal RelGroupUserInfo As CLS_RelGroupUserInfo) As Integer
        Return Insert(RelGroupUserInfo, Nothing)
    End Function

    ''' <summary>
    ''' Sin GroupId, el grupo se busca por su clave (ClaveGroup). Devuelve el Id de la relación.
    ''' </summary>
    Public Function Insert(ByVal RelGroupUserInfo As CLS_RelGroupUserInfo, ByVal License As String) As Integer
        With RelGroupUserInfo
            If .GroupId = 0 Then .GroupId = CInt(ExecuteScalar("SELECT Id FROM GRUPOS WHERE Clave = @Clave", {"@Clave"}, {.ClaveGroup}))
            .Id = CLng(ExecuteScalar("INSERT INTO REL_GRUPO_USUARIO (Group_Id, User_Id, Status, Create_Date, Create_User, LICENSE) " &
                                     "VALUES (@Group_Id, @User_Id, @Status, @Create_Date, @Create_User, @License); SELECT SCOPE_IDENTITY()",
                                     {"@Group_Id", "@User_Id", "@Status", "@Create_Date", "@Create_User", "@License"},
                                     {.GroupId, .UserId, CInt(.Status), .CreateDate, .CreateUser, If(License, CObj(DBNull.Value))}))
            Return CInt(.Id)
        End With
    End Function

    ''' <summary>
    ''' Las relaciones del usuario (UserId) con ese estado, con la clave del grupo y las iniciales del usuario.
    ''' Las de los super usuarios (con LICENSE) quedan fuera.
    ''' </summary>
    Public Function FindBy(ByVal RelGroupUserInfo As CLS_RelGroupUserInfo) As List(Of CLS_RelGroupUserInfo)
        Dim Tabla As DataTable = ExecuteDatatable("SELECT R.Id, R.Group_Id, R.User_Id, R.Status, R.Create_Date, R.Create_User, G.Clave, U.INICPW " &
                                                  "FROM REL_GRUPO_USUARIO R INNER JOIN GRUPOS G ON G.Id = R.Group_Id LEFT JOIN USUARIOS U ON U.Id = R.User_Id " &
                                                  "WHERE R.User_Id = @User_Id AND R.Status = @Status AND R.LICENSE IS NULL ORDER BY R.Id",
                                                  {"@User_Id", "@Status"}, {RelGroupUserInfo.UserId, CInt(RelGroupUserInfo.Status)})
        Return Tabla.Rows.Cast(Of DataRow).Select(Function(Fila) New CLS_RelGroupUserInfo With {
            .Id = CLng(Fila("Id")), .GroupId = CInt(Fila("Group_Id")), .UserId = CInt(Fila("User_Id")),
            .Status = CType(CInt(Fila("Status")), CLS_RelGroupUserInfo.eStatus), .CreateDate = CDate(Fila("Create_Date")),
            .CreateUser = CInt(Fila("Create_User")), .ClaveGroup = CStr(Fila("Clave")), .Iniciales = If(TypeOf Fila("INICPW") Is DBNull, Nothing, CStr(Fila("INICPW")))}).ToList()
    End Function

#End Region

End Class
End Namespace
