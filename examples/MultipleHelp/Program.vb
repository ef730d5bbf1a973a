Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.WinForms

''' <summary>
''' Shows frmSimpleMultipleHelp with a few options and prints the ones kept after Aceptar.
''' With --auto it checks two options and presses Aceptar itself, so it ends unattended.
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        Dim ayuda As New frmSimpleMultipleHelp()
        ayuda.Text = "Módulos a instalar"
        ayuda.lsvOptions.Columns.Add("Módulo", 300)
        For Each modulo As String In {"Contabilidad", "Nómina", "Inventarios", "Facturación"}
            ayuda.lsvOptions.Items.Add(modulo)
        Next
        If args.Length > 0 AndAlso args(0) = "--auto" Then
            AddHandler ayuda.Shown, Sub()
                                        ayuda.lsvOptions.Items(1).Checked = True
                                        ayuda.lsvOptions.Items(3).Checked = True
                                        CType(ayuda.Controls.Find("btnContinue", True)(0), Button).PerformClick()
                                    End Sub
        End If
        If ayuda.ShowDialog() = DialogResult.OK Then
            For Each opcion As ListViewItem In ayuda.lsvOptions.CheckedItems
                Console.WriteLine(opcion.Text)
            Next
        Else
            Console.WriteLine("Cancelado")
        End If
    End Sub

End Module
