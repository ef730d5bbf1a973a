' Describes one field shown in a book tree: its name, caption and display position. TreeCfgId
' holds the Id of the CLS_BookTreeStructCfgInfo whose FieldCfg list contains this entry. Text
' properties start as empty strings and numeric ones start at zero.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Definitions
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_BookTreeStructFieldInfo
        Public Property Id() As Int32

        <Browsable(True), [ReadOnly](True), Description("Indica el id del arbol al cual pertenece"), Bindable(True), DesignOnly(False), DisplayName("IdDelArbol"), Category("Data")> _
        Public Property TreeCfgId() As Int32

        <Browsable(True), [ReadOnly](True), Description("Indica el nombre del campo."), Bindable(True), DesignOnly(False), DisplayName("Campo"), Category("Data")> _
        Public Property FieldName() As String = String.Empty

        <Browsable(True), [ReadOnly](True), Description("Indica la descripción del campo."), Bindable(True), DesignOnly(False), DisplayName("Descripción"), Category("Data")> _
        Public Property FieldDescription() As String = String.Empty

        ''' <summary>
        ''' Sort position of the field among its tree's fields; nothing here keeps the values unique
        ''' or non-negative.
        ''' </summary>
        <Browsable(True), [ReadOnly](True), Description("Indica el orden de este campo."), Bindable(True), DesignOnly(False), DisplayName("Orden"), Category("Data")> _
        Public Property Order() As Int32

        ''' <summary>
        ''' The stored names differ from the property names for Id (num_doc), FieldDescription
        ''' (FieldDesc) and Order (ColOrder).
        ''' </summary>
        Public Class FieldNames
            Public Const Id As String = "num_doc"
            Public Const TreeCfgId As String = "TreeCfgId"
            Public Const FieldName As String = "FieldName"
            Public Const FieldDescription As String = "FieldDesc"
            Public Const Order As String = "ColOrder"
        End Class
    End Class
End Namespace
