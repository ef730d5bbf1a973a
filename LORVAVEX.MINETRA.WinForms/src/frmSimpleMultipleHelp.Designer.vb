<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimpleMultipleHelp
    Inherits LORVAVEX.MINETRA.WinForms.frm_eBook_Grl2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnDeselectAll = New System.Windows.Forms.Button
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnContinue = New System.Windows.Forms.Button
        Me.lsvOptions = New System.Windows.Forms.ListView
        Me.pnlPantalla.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Size = New System.Drawing.Size(343, 19)
        '
        'pnlPantalla
        '
        Me.pnlPantalla.Controls.Add(Me.lsvOptions)
        Me.pnlPantalla.Controls.Add(Me.pnlButtons)
        Me.pnlPantalla.Size = New System.Drawing.Size(362, 240)
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnDeselectAll)
        Me.pnlButtons.Controls.Add(Me.btnSelectAll)
        Me.pnlButtons.Controls.Add(Me.btnCancelar)
        Me.pnlButtons.Controls.Add(Me.btnContinue)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 148)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(362, 92)
        Me.pnlButtons.TabIndex = 0
        '
        'btnDeselectAll
        '
        Me.btnDeselectAll.Location = New System.Drawing.Point(181, 6)
        Me.btnDeselectAll.Name = "btnDeselectAll"
        Me.btnDeselectAll.Size = New System.Drawing.Size(142, 24)
        Me.btnDeselectAll.TabIndex = 3
        Me.btnDeselectAll.Text = "Desseleccionar todo"
        Me.btnDeselectAll.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(33, 6)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(142, 24)
        Me.btnSelectAll.TabIndex = 2
        Me.btnSelectAll.Text = "Seleccionar todo"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = Resources2.GetBitmapResource8()
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(245, 46)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(106, 32)
        Me.btnCancelar.TabIndex = 1
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinue.Image = Resources2.GetBitmapResource10()
        Me.btnContinue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.Location = New System.Drawing.Point(133, 46)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(106, 32)
        Me.btnContinue.TabIndex = 0
        Me.btnContinue.Text = "Aceptar"
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'lsvOptions
        '
        Me.lsvOptions.CheckBoxes = True
        Me.lsvOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvOptions.FullRowSelect = True
        Me.lsvOptions.Location = New System.Drawing.Point(0, 0)
        Me.lsvOptions.Name = "lsvOptions"
        Me.lsvOptions.ShowGroups = False
        Me.lsvOptions.Size = New System.Drawing.Size(362, 148)
        Me.lsvOptions.TabIndex = 1
        Me.lsvOptions.UseCompatibleStateImageBehavior = False
        Me.lsvOptions.View = System.Windows.Forms.View.Details
        '
        'frmSimpleMultipleHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.ClientSize = New System.Drawing.Size(363, 318)
        Me.Name = "frmSimpleMultipleHelp"
        Me.pnlPantalla.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnDeselectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnContinue As System.Windows.Forms.Button

    Public WithEvents lsvOptions As System.Windows.Forms.ListView
End Class
