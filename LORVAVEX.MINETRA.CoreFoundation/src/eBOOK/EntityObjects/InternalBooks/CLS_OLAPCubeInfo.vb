' Describes an OLAP cube by name, description and report source id, plus whether print preview and
' Excel export are allowed. Both flags default to False.
Namespace eBook.EntityObjects.InternalBooks

Public Class CLS_OLAPCubeInfo

    Public Class FieldName
        Public Const Id As String = "num_doc"

        Public Const Name As String = "name"

        Public Const Description As String = "description"

        Public Const ReportSourceId As String = "reportsourceid"

        Public Const AllowPrintPreview As String = "AllowPrintPreview"

        Public Const AllowExportExcel As String = "AllowExportExcel"

    End Class

    Public Property Id As Integer

    Public Property Name As String = String.Empty

    Public Property Description As String = String.Empty

    Public Property ReportSourceId As Integer

    ''' <summary>
    ''' LayoutFileName has no key in FieldName, unlike the other properties.
    ''' </summary>
    Public Property LayoutFileName As String = String.Empty

    Public Property AllowPrintPreview As Boolean

    Public Property AllowExportExcel As Boolean

End Class

End Namespace
