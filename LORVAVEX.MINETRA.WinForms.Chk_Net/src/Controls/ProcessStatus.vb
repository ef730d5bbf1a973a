' Holds one project's process state (position, identity, progress, step, type, status and
' messages) as plain properties with no validation or logic of its own.
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.Funciones

Namespace Controls
Public Class ProcessStatus
	Public Property Index As Integer
	Public Property ProjectIndex As Integer
	Public Property ProjectId As Integer
	Public Property ProjectName As String
	Public Property Progress As Decimal

	''' <summary>
	''' Step and type use enums nested in MigrateProjectsXtraUserControl, so this class depends on
	''' that control's definitions.
	''' </summary>
	Public Property StepProcess As MigrateProjectsXtraUserControl.StepProcess
	Public Property TypeProcess As MigrateProjectsXtraUserControl.TypeProcess

	Public Property Status As StatusProcess
	Public Property Message As String
	Public Property MessageError As String

End Class
End Namespace
