' Applies a saved DevExpress skin and culture to the running application, skipping each one when
' it is empty or already active.
Imports LORVAVEX.EVRERA
Namespace Global.LORVAVEX
Public Class CLS_Customization

    ''' <summary>
    ''' Defaults to the current thread's culture, so Apply leaves the culture unchanged unless this
    ''' is set.
    ''' </summary>
    Public Property CultureFormat As String = Threading.Thread.CurrentThread.CurrentCulture.Name
    Public Property Theme As String = ""

    Public Sub Apply()
        If Not String.IsNullOrEmpty(Theme) Then
            Dim CurrSkin As String = DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName
            If Not CurrSkin.Equals(Theme) Then
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(Theme)
            End If
        End If

        If Not String.IsNullOrEmpty(CultureFormat) Then
            If Not Threading.Thread.CurrentThread.CurrentCulture.Name.Equals(CultureFormat) Then
                ' Only the calling thread's culture changes; other threads keep theirs.
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(CultureFormat)
            End If
        End If
    End Sub

End Class
End Namespace
