''' <summary>
''' Base form of the eBook dialogs: a title line above the panel that a derived form fills.
''' The title shows the form's Text.
''' </summary>
Public Class frm_eBook_Grl2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' False while a derived form's handler runs, so that repeated clicks are dropped.
    ''' </summary>
    Protected bContinua As Boolean = True

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlPantalla As System.Windows.Forms.Panel

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlPantalla = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 15)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(343, 19)
        Me.lblTitle.TabIndex = 0
        '
        'pnlPantalla
        '
        Me.pnlPantalla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
            Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPantalla.Location = New System.Drawing.Point(0, 45)
        Me.pnlPantalla.Name = "pnlPantalla"
        Me.pnlPantalla.Size = New System.Drawing.Size(362, 240)
        Me.pnlPantalla.TabIndex = 1
        '
        'frm_eBook_Grl2
        '
        Me.ClientSize = New System.Drawing.Size(363, 290)
        Me.Controls.Add(Me.pnlPantalla)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_eBook_Grl2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        lblTitle.Text = Text
        MyBase.OnTextChanged(e)
    End Sub

End Class
