Imports System.Windows.Forms
' The wait dialog (WaitForm1 on the DevExpress stand-in), shown under Xvfb.
Public Class WaitFormTests

    ''' <summary>
    ''' Walks the control tree depth first, yielding each visible child's Text followed by the texts
    ''' of its own descendants; a hidden control and its whole subtree are skipped, because
    ''' recursion starts only from controls that passed the Visible filter.
    ''' </summary>
    Private Shared Function Shown(ByVal parent As Control) As IEnumerable(Of String)
        Return parent.Controls.Cast(Of Control)().Where(Function(c) c.Visible).SelectMany(Function(c) {c.Text}.Concat(Shown(c)))
    End Function

    <Fact>
    Public Sub ShowsTheCaptionAndTheDescriptionItIsGiven()
        Using form As New WaitForm1()
            form.Show()
            form.SetCaption("Procesando")
            form.SetDescription("Copiando libros...")
            ' Pumps queued window messages before the control texts are read, so the checks see
            ' the form after its caption and description calls have been handled.
            Application.DoEvents()
            Assert.Contains("Procesando", Shown(form))
            Assert.Contains("Copiando libros...", Shown(form))
        End Using
    End Sub

End Class
