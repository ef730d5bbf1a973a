' Holds one header page of a template as plain data: its database id, the template it belongs to,
' a name, a long description and an order. System.ComponentModel attributes decide how a property
' grid shows each value: all are grouped under Datos, Id and TemplateId are hidden, and Id,
' TemplateId and Order are read-only there. The nested FieldName class pairs each property with a
' field string.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_TemplateHeaderPageInfo
    ''' <summary>
    ''' The empty constructor leaves Id, TemplateId and Order at 0, while Name and Description start
    ''' as empty strings from their initializers rather than Nothing.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Indicates the control's id assigned in database.
    ''' </summary>
    <System.ComponentModel.Category("Datos"),
    System.ComponentModel.Description("Indicates the control's id assigned in database."),
    System.ComponentModel.ReadOnly(True),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Browsable(False),
    System.ComponentModel.Bindable(False)>
    Public Property Id As Integer

    ''' <summary>
    ''' Hidden and read-only in the grid, so the template link can only be set from code.
    ''' </summary>
    <System.ComponentModel.ReadOnly(True),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Browsable(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.Category("Datos"),
    System.ComponentModel.Description("Indicates the number id of the template assigned.")>
    Public Property TemplateId As Integer

    ''' <summary>
    ''' Shown and editable in the grid, and never Nothing on a new object because of its
    ''' String.Empty initializer.
    ''' </summary>
    <System.ComponentModel.Category("Datos"),
    System.ComponentModel.DefaultValue("Nombre"),
    System.ComponentModel.Description("Indica el nombre de la pestaña de encabezado."),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.Browsable(True)>
    Public Property Name As String = String.Empty

    <System.ComponentModel.Category("Datos"),
    System.ComponentModel.DefaultValue("Descripción"),
    System.ComponentModel.Description("Indica la descripción larga de la página de encabezado."),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.Browsable(True)>
    Public Property Description As String = String.Empty

    ''' <summary>
    ''' Shown in the grid but read-only there, so the page order can only be changed from code.
    ''' </summary>
    <System.ComponentModel.Category("Datos"),
    System.ComponentModel.DefaultValue(0),
    System.ComponentModel.Description("Indica el orden asignado a la página."),
    System.ComponentModel.ReadOnly(True),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.Browsable(True)>
    Public Property Order As Int32

    ''' <summary>
    ''' Four keys differ from their property names (Id to num_doc, Name to PageName, Description to
    ''' PageDescription, Order to PageOrder), so look them up here rather than using the property
    ''' names.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const TemplateId As String = "TemplateId"
        Public Const PageName As String = "PageName"
        Public Const PageDescription As String = "PageDescription"
        Public Const PageOrder As String = "PageOrder"
    End Class

End Class
End Namespace
