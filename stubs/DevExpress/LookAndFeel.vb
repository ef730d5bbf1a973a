' Stand-in for DevExpress.LookAndFeel (the DevExpress WinForms suite can't be had here): the
' application-wide look that keeps the skin name it is given.
Namespace DevExpress.LookAndFeel
Public Class UserLookAndFeel

    Public Shared ReadOnly Property [Default] As New UserLookAndFeel

    Public ReadOnly Property ActiveSkinName As String = String.Empty

    Public Sub SetSkinStyle(ByVal SkinName As String)
        _ActiveSkinName = SkinName
    End Sub

End Class
End Namespace
