' Manages permission records through one data-layer CLS_Permission instance, whose connection
' string is exposed by the ConnectionString property. Lookups by id or by system and index,
' saving, and system-permission creation all forward to that instance, and Save chooses between
' insert and update.
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace ABCP.BusinessLayer
Public Class CLS_Permission

#Region "Constructor and Destructor"
    Public Sub New()

    End Sub


#End Region

#Region "Properties"
    Public Property ConnectionString() As String
        Get
            Return _Permission.ConnectionString
        End Get
        Set(ByVal Value As String)
            _Permission.ConnectionString = Value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_PermissionInfo
        Return _Permission.GetEntityObject(Id)
    End Function

    Public Function GetEntityObject(ByVal SystemId As Integer, ByVal Index As Integer) As CLS_PermissionInfo
        Return _Permission.GetEntityObject(SystemId, Index)
    End Function

    Public Function Save(ByVal PermissionInfo As CLS_PermissionInfo) As Integer
        ' An Id of 0 inserts and any other Id updates, and the data layer's return value is passed
        ' back. A null argument and any data-layer error both come out as a plain Exception
        ' prefixed "Error al Guardar.", which is also written to the console.
        Try
            If PermissionInfo Is Nothing = False Then
                If PermissionInfo.Id = 0 Then
                    Return _Permission.Insert(PermissionInfo)
                Else
                    Return _Permission.Update(PermissionInfo)
                End If
            Else
                Throw New Exception("No se especificó ninguna información.")
            End If
        Catch ex As Exception
            Dim Message As String = String.Format("Error al Guardar. {0}", ex.Message)
            Console.WriteLine(Message)
            Throw New Exception(Message)
        End Try
    End Function

    Public Function CreateSystemPermission(ByVal SystemId As Integer, ByVal Index As Integer, ByVal Description As String, ByVal UserDefault As Boolean) As Integer
        Return Me._Permission.CreateSystemPermission(SystemId, Index, Description, UserDefault)
    End Function

#End Region

#Region ""


    Private _Permission As New DataLayer.CLS_Permission()

#End Region

End Class
End Namespace
