' Describes one extra control on a template page: its kind, caption, position, size, page, tab
' order, data source and the relations it uses. Each enum member has an explicit integer, so
' reordering the members keeps the same numbers.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_ComplementaryTemplateControlInfo
        Public Enum eTemplateComplementaryControlTypes
            DataGrid = 0
            Label = 1
        End Enum

        Public Enum eControlSourceTypes
            None = 0
            Report = 1
            Book = 2
            View = 3
        End Enum

        Public Property Id As Integer
        Public Property ControlType As eTemplateComplementaryControlTypes
        Public Property Name As String
        Public Property Caption As String
        Public Property CoordX As Short
        Public Property CoordY As Short
        Public Property TemplateId As Integer
        Public Property PageIndex As Short
        ''' <summary>
        ''' A new instance starts 112 high and 100 wide; the other numeric properties start at 0, so
        ''' SourceType begins as None and ControlType as DataGrid.
        ''' </summary>
        Public Property Height As Short = 112
        Public Property Width As Short = 100
        Public Property SourceType As eControlSourceTypes
        Public Property SourceId As Integer
        Public Property TabIndex As Integer
        ''' <summary>
        ''' This list has no initializer, so it is Nothing until assigned, and callers must create
        ''' it before adding relations.
        ''' </summary>
        Public Property Relations As List(Of CLS_ComplementaryTemplateControlRelationInfo)
    End Class
End Namespace
