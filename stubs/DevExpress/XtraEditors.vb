' Stand-in for DevExpress.XtraEditors (the DevExpress WinForms suite can't be had here): the base
' of the project's own user controls, a plain Windows Forms UserControl.
Namespace DevExpress.XtraEditors
Public Class XtraUserControl
    Inherits System.Windows.Forms.UserControl
End Class
End Namespace
