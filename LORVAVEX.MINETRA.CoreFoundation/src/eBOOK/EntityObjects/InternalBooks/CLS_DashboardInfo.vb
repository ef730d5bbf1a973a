' Describes a dashboard: its name, description, XML content and XML name, type, reload interval
' and update flag. String properties start as String.Empty instead of Nothing, and the constructor
' sets UpdateByChk, so a new instance begins with that flag True while DashboardType starts at
' DashboardsDeUsuario (0).
Namespace eBook.EntityObjects.InternalBooks
	Public Class CLS_DashboardInfo
		Public Sub New()
			UpdateByChk = True
		End Sub

#Region "Attributes"
		Public Property Id() As Integer
		Public Property Name() As String = String.Empty
		Public Property Description() As String = String.Empty
		Public Property XMLContent() As String = String.Empty
		Public Property XMLName() As String = String.Empty
		Public Property UpdateByChk() As Boolean
		''' <summary>
		''' Explicit values give each member a fixed integer that does not change if the members are
		''' reordered.
		''' </summary>
		Public Enum eDashboardType
			DashboardsDeUsuario = 0
			DashboardsDeLosModulos = 1
			DashboardsInternos = 2
		End Enum
		Public Property DashboardType() As eDashboardType
		Public Property ReloadInterval() As Integer
#End Region

		Public Class FieldName
			''' <summary>
			''' Id maps to "num_doc", not "Id", and some constants are lower-case, so exact-case
			''' lookups must use these constants as written.
			''' </summary>
			Public Const Id As String = "num_doc"
			Public Const Name As String = "name"
			Public Const Description As String = "description"
			Public Const XMLContent As String = "XMLContent"
			Public Const XMLName As String = "XMLName"
			Public Const UpdateByChk As String = "UpdateByChk"
			Public Const DashboardType As String = "DashboardType"
			Public Const ReloadInterval As String = "ReloadInterval"
		End Class
	End Class
End Namespace
