Namespace Welravia.EntityObjects
Public Class CLS_ProductInfo
#Region "atributos"
    ''' <summary>
    ''' As a Const, this value is copied into every assembly that uses it. Changing it needs those
    ''' assemblies rebuilt.
    ''' </summary>
    Public Const ProductVersion As String = "5.2.2.2"

    Public Const Field_Id As String = "Id"
    Public Const Field_WelraviaVersion As String = "WelraviaVersion" ''Do not translate (only enter at database)
#End Region
#Region "constructores"
    Public Sub New()
        ' This runs after the property initializer, so a new instance never keeps the String.Empty
        ' default.
        Me.WelraviaVersion = clsConstfuente.f(-1373274558) ''Do not translate (only enter at database)
    End Sub
#End Region
#Region "propiedades"
    Public Property Id As Long
    Public Property WelraviaVersion As String = String.Empty
#End Region


End Class
End Namespace
