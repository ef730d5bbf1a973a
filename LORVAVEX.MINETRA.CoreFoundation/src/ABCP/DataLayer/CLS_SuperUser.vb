Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports F = LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects.CLS_SuperUserInfo.FieldName

Namespace ABCP.DataLayer
''' <summary>
''' Los super usuarios, en la tabla SUPERUSUARIOS: las columnas de USUARIOS (CLS_User), el teléfono y
''' la licencia con que se creó cada uno.
''' </summary>
Public Class CLS_SuperUser
    Inherits CLS_BaseDataObject

    Private Shared ReadOnly Columnas As String() = CLS_User.Columnas.Concat({F.Telefono}).ToArray()

#Region "Constructor"

    Public Sub New()
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Devuelve el CVE_ENC del nuevo super usuario.
    ''' </summary>
    Public Function Insert(ByVal UserInfo As CLS_SuperUserInfo, ByVal License As String) As Integer
        Return InsertRow("SUPERUSUARIOS", Columnas.Concat({"LICENSE"}).ToArray(), Valores(UserInfo).Concat({License}).ToArray())
    End Function

    Public Function Update(ByVal UserInfo As CLS_SuperUserInfo) As Integer
        Return UpdateRow("SUPERUSUARIOS", F.Id, UserInfo.Id, Columnas, Valores(UserInfo))
    End Function

    Public Function FindBy(ByVal UserInfo As CLS_SuperUserInfo) As List(Of CLS_SuperUserInfo)
        Return CLS_User.Buscar(Me, "SUPERUSUARIOS", F.Id, Columnas, UserInfo).Rows.Cast(Of DataRow).Select(Function(Fila) _
            CLS_User.Cargar(New CLS_SuperUserInfo With {.Telefono = If(TypeOf Fila(F.Telefono) Is DBNull, Nothing, CStr(Fila(F.Telefono)))}, Fila, F.Id)).ToList()
    End Function

#End Region

    Private Shared Function Valores(ByVal UserInfo As CLS_SuperUserInfo) As Object()
        Return CLS_User.Valores(UserInfo).Concat({If(UserInfo.Telefono, CObj(DBNull.Value))}).ToArray()
    End Function

End Class
End Namespace
