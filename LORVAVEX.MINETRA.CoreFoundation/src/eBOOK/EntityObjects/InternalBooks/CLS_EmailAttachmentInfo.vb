' Describes one file attached to an email template, tying an attachment id and template id to a
' content id and file name, with constants naming the stored values.
Imports System.ComponentModel
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_EmailAttachmentInfo
        Public Class FieldName
            Public Const Id As String = "num_doc"
            Public Const TemplateId As String = "TemplateId"
            Public Const AttachmentType As String = "AttachmentType"
            Public Const ContentId As String = "ContentId"
            Public Const FileName As String = "FileName"
        End Class

        Public Enum eAttachmentType
            None
            Report
        End Enum
        Public Sub New()


        End Sub

        ''' <summary>
        ''' Browsable(False) and ReadOnly(True) keep this id out of property grids and uneditable
        ''' there.
        ''' </summary>
        <DesignOnly(False), Bindable(False), Browsable(False), [ReadOnly](True), Category("Datos"), Description("Indicates the control's id assigned in database.")>
        Public Property Id() As Integer
        <DesignOnly(False), Bindable(False), Browsable(False), [ReadOnly](True), Category("Datos"), Description("Indicates the number id of the template assigned.")>
        Public Property TemplateId As Integer

        ''' <summary>
        ''' ContentId and FileName are shown and editable in property grids, unlike the two ids
        ''' above.
        ''' </summary>
        <DesignOnly(False), Bindable(False), Browsable(True), [ReadOnly](False), Category("Datos"), Description("Indica el nombre de la pestaña de encabezado.")>
        Public Property ContentId() As Integer

        ''' <summary>
        ''' Starts as an empty string, so it is never Nothing on a new object.
        ''' </summary>
        <DesignOnly(False), Bindable(False), Browsable(True), [ReadOnly](False), Category("Datos"), Description("Indica la descripción larga de la página de encabezado.")>
        Public Property FileName As String = String.Empty

    End Class
End Namespace
