Namespace Welravia.EntityObjects
Public Class CLS_MenuOptionInfo
#Region "atributos"
    ''' <summary>
    ''' The column constants use database names such as IdPadre01 for MenuId, so go by the constant,
    ''' not the property name.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id" ''Do not translate (only enter at database)
        Public Const MenuId As String = "IdPadre01" ''Do not translate (only enter at database)
        Public Const TypeId As String = "Tipo01" ''Do not translate (only enter at database)
        Public Const ShortDescription As String = "DescCt01" ''Do not translate (only enter at database)
        Public Const LongDescription As String = "DescLg01" ''Do not translate (only enter at database)
        Public Const Parameters As String = "Param01" ''Do not translate (only enter at database)
        Public Const UrlDocumentation As String = "UrlDocumentation" ''Do not translate (only enter at database)
        Public Const FileFullPath As String = "archivo01" ''Do not translate (only enter at database)
        Public Const ProgramCode As String = "ProgramCode" ''Do not translate (only enter at database)
        Public Const Clave As String = "Clave01" ''Do not translate (only enter at database)
    End Class
#End Region
#Region "constructores"
    ''' <summary>
    ''' Text fields start empty, not Nothing. ProgramCode, Icon and FileData are left as Nothing,
    ''' and FileSize and the integer ids stay 0.
    ''' </summary>
    Public Sub New()
        Me.FileFullPath = String.Empty
        Me.ShortDescription = String.Empty
        Me.LongDescription = String.Empty
        Me.Parameters = String.Empty
        ' Today carries no time part, so both dates start at midnight of the current day rather
        ' than at Date.MinValue.
        Me.CreationDate = Today
        Me.ModificationDate = Today
        Me.CreationUser = String.Empty
        Me.ModificationUser = String.Empty
        Me.FileDate = Today
        Me.UrlDocumentation = String.Empty
        Me.Clave = String.Empty
    End Sub
#End Region
#Region "propiedades"
    Public Property Id As Integer
    Public Property MenuId As Integer
    Public Property ItemType As Integer
    Public Property FileFullPath As String
    Public Property ShortDescription As String
    Public Property LongDescription As String
    Public Property Parameters As String
    ''' <summary>
    ''' Icon and FileData are raw byte arrays with no column constant here. FileSize is a separate
    ''' Integer that nothing in this class keeps equal to FileData's length.
    ''' </summary>
    Public Property Icon As Byte()
    Public Property CreationDate As Date
    Public Property ModificationDate As Date
    Public Property CreationUser As String
    Public Property ModificationUser As String
    Public Property FileDate As Date
    Public Property FileSize As Integer
    Public Property FileData As Byte()
    Public Property UrlDocumentation As String
    Public Property ProgramCode As String
    Public Property Clave As String
#End Region

End Class
End Namespace
