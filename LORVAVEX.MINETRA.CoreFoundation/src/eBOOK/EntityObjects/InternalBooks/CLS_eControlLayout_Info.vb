' Stores one saved control layout as XML for a form, identified by form name, layout name and an
' extra key, and marked as default or not. The FieldName class gives stored names for the
' properties; its name is singular, unlike the FieldNames classes beside it.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_eControlLayout_Info
#Region "Definicion de propiedades"
    Public Property Id As Integer
    Public Property FormName As String
    Public Property LayoutName As String
    Public Property ExtraKey As String
    Public Property LayoutXml As String
    Public Property IsDefault As Boolean
    ''' <summary>
    ''' The user whose layout this is; Nothing for a default layout.
    ''' </summary>
    Public Property UserLogin As String
#End Region
#Region "Definicion de campos"
    ''' <summary>
    ''' Covers each property except UserLogin, which has no constant here.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const FormName As String = "FormName"
        Public Const LayoutName As String = "LayoutName"
        Public Const ExtraKey As String = "ExtraKey"
        Public Const LayoutXml As String = "LayoutXml"
        Public Const IsDefault As String = "IsDefault"
    End Class
#End Region
End Class
End Namespace
