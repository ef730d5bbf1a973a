''' <summary>
''' Lets the user check or uncheck every option in the lsvOptions list at once, then confirm with
''' OK. The select and deselect handlers share the bContinua flag as a reentrancy guard. Each
''' handler exits at once when the flag is false, clears it while looping, and restores it in
''' Finally. An exception is shown in a message box and never leaves the flag cleared.
''' </summary>
Public Class frmSimpleMultipleHelp

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ' Ignores the click while another bulk check or uncheck is still running.
        If Not bContinua Then Exit Sub
        Try
            bContinua = False
            Cursor = Cursors.WaitCursor
            If Me.lsvOptions.Items IsNot Nothing Then
                If Me.lsvOptions.Items.Count > 0 Then
                    For Each Item As System.Windows.Forms.ListViewItem In lsvOptions.Items
                        Item.Checked = True
                    Next
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Error haciendo click en flecha abajo." & vbCrLf & vbCrLf & ex.Message)
        Finally
            ' Runs on success or failure, so the wait cursor and the guard flag are always reset.
            Cursor = Cursors.Default
            bContinua = True
        End Try
    End Sub

    Private Sub btnDeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeselectAll.Click
        If Not bContinua Then Exit Sub
        Try
            bContinua = False
            Cursor = Cursors.WaitCursor
            If Me.lsvOptions.Items IsNot Nothing Then
                If Me.lsvOptions.Items.Count > 0 Then
                    For Each Item As System.Windows.Forms.ListViewItem In lsvOptions.Items
                        Item.Checked = False
                    Next
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Error haciendo click en flecha abajo." & vbCrLf & vbCrLf & ex.Message)
        Finally
            Cursor = Cursors.Default
            bContinua = True
        End Try
    End Sub


    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click 'Aceptar

        ' A caller that opened the form with ShowDialog gets OK as the result, and the checked
        ' state stays in lsvOptions.
        DialogResult = DialogResult.OK
        Close()

    End Sub
End Class
