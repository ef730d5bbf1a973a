' Holds one configuration record as plain auto-properties, with a nested FieldName class giving a
' string key for each property so other code can match columns to them. Each colour (green,
' yellow, red) has its own filter id, report id and description, alongside a principal report, a
' schedule, a workspace and a UsarAgenda flag.
Namespace eBook.EntityObjects.InternalBooks
	Public Class CLS_SemaphoreConfigInfo
		''' <summary>
		''' Keys must stay in step with the properties below: most equal the property name, but Id,
		''' Code, Name and Description map to NUM_DOC, Codigo, Nombre and Descripcion, so renaming a
		''' property does not rename its key.
		''' </summary>
		Public Class FieldName
			Public Const Id As String = "NUM_DOC"
			Public Const Code As String = "Codigo"
            Public Const Name As String = "Nombre"
            Public Const Description As String = "Descripcion"
            Public Const WorkspaceId As String = "WorkspaceId"
            Public Const ScheduleId As String = "ScheduleId"
            Public Const GreenFilterId As String = "GreenFilterId"
            Public Const YellowFilterId As String = "YellowFilterId"
            Public Const RedFilterId As String = "RedFilterId"
            Public Const ReportGreenId As String = "ReportGreenId"
            Public Const ReportYellowId As String = "ReportYellowId"
            Public Const ReportRedId As String = "ReportRedId"
            Public Const PrincipalReportId As String = "PrincipalReportId"
            Public Const DescriptionGreen As String = "DescriptionGreen"
            Public Const DescriptionYellow As String = "DescriptionYellow"
            Public Const DescriptionRed As String = "DescriptionRed"
            Public Const UsarAgenda As String = "UsarAgenda"


        End Class

        Property Id As Integer
		Property Code As String
        Property Name As String
		Property Description As String
		Property WorkspaceId As Integer
		Property ScheduleId As Integer
		Property GreenFilterId As Integer
		Property YellowFilterId As Integer
		Property RedFilterId As Integer
		Property ReportGreenId As Integer
		Property ReportYellowId As Integer
		Property ReportRedId As Integer
		Property PrincipalReportId As Integer
		Property DescriptionGreen As String
		Property DescriptionYellow As String
		Property DescriptionRed As String
		Property UsarAgenda As Boolean
	End Class
End Namespace
