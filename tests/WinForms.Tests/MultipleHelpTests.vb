Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.WinForms
' The multiple-choice help dialog on its base form frm_eBook_Grl2, shown under Xvfb.
Public Class MultipleHelpTests

    ''' <summary>
    ''' Each test gets a fresh dialog titled Módulos whose three options are in the order the
    ''' assertions expect.
    ''' </summary>
    Private Shared Function Dialogo() As frmSimpleMultipleHelp
        Dim ayuda As New frmSimpleMultipleHelp()
        ayuda.Text = "Módulos"
        For Each modulo In {"Contabilidad", "Nómina", "Inventarios"}
            ayuda.lsvOptions.Items.Add(modulo)
        Next
        Return ayuda
    End Function

    ''' <summary>
    ''' Searches the whole control tree for the named button; with no match, indexing (0) throws.
    ''' </summary>
    Private Shared Sub Pulsa(ByVal ayuda As Form, ByVal boton As String)
        CType(ayuda.Controls.Find(boton, True)(0), Button).PerformClick()
    End Sub

    Private Shared Function Marcados(ByVal ayuda As frmSimpleMultipleHelp) As String()
        ' Lists the texts of the checked options in list order.
        Return ayuda.lsvOptions.CheckedItems.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub SelectsAllThenNoneAndContinuesWithTheOptionsKept()
        Using ayuda = Dialogo()
            Dim todos, ninguno As String()
            ' The clicks run from Shown because ShowDialog does not return until a button closes
            ' the dialog.
            AddHandler ayuda.Shown, Sub()
                                        Pulsa(ayuda, "btnSelectAll")
                                        todos = Marcados(ayuda)
                                        Pulsa(ayuda, "btnDeselectAll")
                                        ninguno = Marcados(ayuda)
                                        ' Only Nómina is checked before Continue, so it is the one
                                        ' kept.
                                        ayuda.lsvOptions.Items(1).Checked = True
                                        Pulsa(ayuda, "btnContinue")
                                    End Sub
            Assert.Equal(DialogResult.OK, ayuda.ShowDialog())
            Assert.Equal({"Contabilidad", "Nómina", "Inventarios"}, todos)
            Assert.Empty(ninguno)
            Assert.Equal({"Nómina"}, Marcados(ayuda))
            ' The title label and the panel are direct children of the form, so the search does
            ' not descend.
            Assert.Equal("Módulos", ayuda.Controls.Find("lblTitle", False)(0).Text)
            Assert.Same(ayuda.Controls.Find("pnlPantalla", False)(0), ayuda.lsvOptions.Parent)
        End Using
    End Sub

    <Fact>
    Public Sub CancelClosesWithCancel()
        Using ayuda = Dialogo()
            ' btnCancelar alone closes the dialog, with Cancel as its result.
            AddHandler ayuda.Shown, Sub() Pulsa(ayuda, "btnCancelar")
            Assert.Equal(DialogResult.Cancel, ayuda.ShowDialog())
        End Using
    End Sub

End Class
