<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm

  Private components As System.ComponentModel.IContainer

  Private WithEvents ProgressPanel1 As DevExpress.XtraWaitForm.ProgressPanel
  Private WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.ProgressPanel1 = New DevExpress.XtraWaitForm.ProgressPanel()
    Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.tableLayoutPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ProgressPanel1
    '
    Me.ProgressPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ProgressPanel1.Appearance.Options.UseBackColor = True
    Me.ProgressPanel1.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI", 12.0!)
    Me.ProgressPanel1.AppearanceCaption.Options.UseFont = True
    Me.ProgressPanel1.AppearanceDescription.Font = New System.Drawing.Font("Segoe UI", 8.25!)
    Me.ProgressPanel1.AppearanceDescription.Options.UseFont = True
    Me.ProgressPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ProgressPanel1.ImageHorzOffset = 20
    Me.ProgressPanel1.Location = New System.Drawing.Point(0, 17)
    Me.ProgressPanel1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
    Me.ProgressPanel1.Name = "ProgressPanel1"
    Me.ProgressPanel1.Size = New System.Drawing.Size(246, 39)
    Me.ProgressPanel1.TabIndex = 0
    Me.ProgressPanel1.Text = "ProgressPanel1"
    '
    'tableLayoutPanel1
    '
    Me.tableLayoutPanel1.AutoSize = True
    Me.tableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.tableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
    Me.tableLayoutPanel1.ColumnCount = 1
    Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tableLayoutPanel1.Controls.Add(Me.ProgressPanel1, 0, 0)
    Me.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
    Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
    Me.tableLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 14, 0, 14)
    Me.tableLayoutPanel1.RowCount = 1
    Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tableLayoutPanel1.Size = New System.Drawing.Size(246, 73)
    Me.tableLayoutPanel1.TabIndex = 1
    '
    'WaitForm1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.ClientSize = New System.Drawing.Size(246, 73)
    Me.Controls.Add(Me.tableLayoutPanel1)
    Me.DoubleBuffered = True
    Me.Name = "WaitForm1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "WaitForm1"
    Me.tableLayoutPanel1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
