' Describes how one book is shown as a hierarchical tree: which book, its key and title, the field
' that links each element to its parent, which user actions are offered, and the fields shown per
' node. The component-model attributes give each property a Spanish caption and a category for
' property grids and data binding, and mark the identifying properties read-only. Each entry in
' FieldCfg is a CLS_BookTreeStructFieldInfo whose TreeCfgId points back to this tree's Id. The
' nested FieldName class gives the stored field name for each property.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Definitions
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_BookTreeStructCfgInfo
        Public Property Id() As Int32

        <Category("Data"), DisplayName("IdDelBook"), Browsable(True), Bindable(True), DesignOnly(False), [ReadOnly](True), Description("Indica el book que tiene la caracteristica de comportarse como arbol.")>
        Public Property BookId() As Int32

        <Browsable(True), Bindable(True), DesignOnly(False), [ReadOnly](True), Description("Indica el la clave de este árbol jerarquico."), Category("Data"), DisplayName("Clave")>
        Public Property Code() As String = String.Empty

        <Category("Data"), Browsable(True), [ReadOnly](True), DisplayName("Título"), Description("Indica el titulo que se utilizará para el árbol."), Bindable(True), DesignOnly(False)> _
        Public Property Title() As String = String.Empty

        ''' <summary>
        ''' Defaults to the text ParentFieldName, the same string as the FieldName.ParentFieldName
        ''' constant, rather than to an empty string like Code and Title.
        ''' </summary>
        <DisplayName("CampoPadre"), Category("Data"), [ReadOnly](True), Browsable(True), DesignOnly(False), Description("Indica el nombre del campo que se utilizará como campo padre para realizar la relacion jerarquica entre los elementos.."), Bindable(True)> _
        Public Property ParentFieldName() As String = "ParentFieldName"

        ''' <summary>
        ''' All six Allow flags default to True, so a new instance permits every action until a flag
        ''' is cleared. This is the only one of them marked ReadOnly(True) for the designer.
        ''' </summary>
        <Category("Data"), Description("Indica si el botón de vista previa a la impresión deberá aparecer en el arbol."), DisplayName("MostrarBotonVistaPrevia"), Browsable(True), [ReadOnly](True), Bindable(True), DesignOnly(False)> _
        Public Property AllowPrintPreview() As Boolean = True

        <Category("Data"), Browsable(True), [ReadOnly](False), Description("Indica si el botón de exportar a excel deberá aparecer en la pantalla de este arbol."), DisplayName("MostrarBotonExportarAExcel"), Bindable(True), DesignOnly(False)> _
        Public Property AllowExportExcel() As Boolean = True

        <Category("Data"), DisplayName("PermitirMoverNodos"), Browsable(True), [ReadOnly](False), Description("Indica si los usuarios tendran la posibilidad de mover los nodos del arbol."), Bindable(True), DesignOnly(False)> _
        Public Property AllowMoveTree() As Boolean = True

        <Category("Data"), Browsable(True), [ReadOnly](False), Description("Indica si el usuario podrá agregar nuevos elementos al arbol."), DisplayName("PermitirNuevos"), Bindable(True), DesignOnly(False)> _
        Public Property AllowAddNew() As Boolean = True

        <Category("Data"), DisplayName("PermitirEditar"), Browsable(True), [ReadOnly](False), Description("Indica si los usuarios podrán editar un elemento del árbol."), Bindable(True), DesignOnly(False)> _
        Public Property AllowEdit() As Boolean = True

        ''' <summary>
        ''' Backing field for FieldCfg. It stays Nothing until the getter first runs or a list is
        ''' assigned.
        ''' </summary>
        Private _fieldCfg As List(Of CLS_BookTreeStructFieldInfo)

        <Category("Data"), Browsable(True), [ReadOnly](False), Description("Indica los campos que se mostrarán en el arbol."), DisplayName("CamposDelArbol"), Bindable(True), DesignOnly(False)> _
        Public Property FieldCfg() As List(Of CLS_BookTreeStructFieldInfo)
            Get
                ' Creates an empty list on first read so callers can add entries without a null
                ' check. If Nothing is assigned, the next read returns a new empty list.
                If _fieldCfg Is Nothing Then
                    _fieldCfg = New List(Of CLS_BookTreeStructFieldInfo)
                End If
                Return _fieldCfg
            End Get
            Set(value As List(Of CLS_BookTreeStructFieldInfo))
                ' Keeps the caller's list reference, so changes made through either reference are
                ' seen by both.
                _fieldCfg = value
            End Set
        End Property

        <Category("Data"), Browsable(True), [ReadOnly](False), Description("Indica si los usuarios podrán eliminar un elemento del árbol."), DisplayName("PermitirEliminar"), Bindable(True), DesignOnly(False)> _
        Public Property AllowDelete() As Boolean = True

        Public Property BookCategoryId() As Int32

        Public Property IsAccountingCatalog() As Boolean

        ''' <summary>
        ''' Plain auto-property with a default of 10; any integer is accepted as given.
        ''' </summary>
        <[ReadOnly](False), Browsable(True), DisplayName("Caracteres Cuenta"), Bindable(True), DesignOnly(False), Category("Data"), Description("Indica la cantidad de caracteres o dígitos asignados para la cuenta contable.")> _
        Public Property AccountCaracterNumber() As Integer = 10

        ''' <summary>
        ''' Most constants repeat the property name, but Id maps to num_doc and
        ''' AccountCaracterNumber to CaracteresCuenta. Lookups must therefore use these constants,
        ''' not the property names. FieldCfg has no entry.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "num_doc"
            Public Const BookId As String = "BookId"
            Public Const Code As String = "Code"
            Public Const Title As String = "Title"
            Public Const ParentFieldName As String = "ParentFieldName"

            Public Const AllowPrintPreview As String = "AllowPrintPreview"
            Public Const AllowExportExcel As String = "AllowExportExcel"
            Public Const AllowMoveTree As String = "AllowMoveTree"
            Public Const AllowAddNew As String = "AllowAddNew"
            Public Const AllowEdit As String = "AllowEdit"
            Public Const AllowDelete As String = "AllowDelete"

            Public Const BookCategoryId As String = "BookCategoryId"
            Public Const IsAccountingCatalog As String = "IsAccountingCatalog"
            Public Const AccountCaracterNumber As String = "CaracteresCuenta"
        End Class


    End Class
End Namespace
