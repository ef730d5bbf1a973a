' DevExpress wait form whose overrides pass caption and description to the base form and also copy
' them onto ProgressPanel1.
Imports System
Imports DevExpress.XtraWaitForm

Partial Public Class WaitForm1
    Inherits WaitForm

  Public Sub New()
    InitializeComponent()
      ' AutoHeight lets the panel grow to fit longer captions or descriptions.
      Me.ProgressPanel1.AutoHeight = True
  End Sub

  Public Overrides Sub SetCaption(ByVal caption As String)
    MyBase.SetCaption(caption)

      Me.ProgressPanel1.Caption = caption
  End Sub
  Public Overrides Sub SetDescription(ByVal description As String)
    MyBase.SetDescription(description)

    Me.ProgressPanel1.Description = description
  End Sub
  Public Overrides Sub ProcessCommand(ByVal cmd As [Enum], ByVal arg As Object)
    MyBase.ProcessCommand(cmd, arg)
  End Sub

  Public Enum WaitFormCommand
    SomeCommandId
  End Enum
End Class
