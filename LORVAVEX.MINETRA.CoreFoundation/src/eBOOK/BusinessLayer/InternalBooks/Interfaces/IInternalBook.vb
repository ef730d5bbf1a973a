Namespace eBOOK.BusinessLayer.InternalBooks.Interfaces
''' <summary>
''' What an internal book tells of itself: its name, description and version, whether its header
''' table is a fixed table, and the fields of its header template.
''' </summary>
Public Interface IInternalBook
    ReadOnly Property BookName As String
    ReadOnly Property BookDescription As String
    ReadOnly Property Version As String
    ReadOnly Property FixedHeaderTable As Boolean
    Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
End Interface
End Namespace
