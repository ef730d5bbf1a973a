Imports System.ComponentModel
Namespace Welravia.EntityObjects
''' <summary>
''' There is no constructor, so Descripcion and ProgramCode start as Nothing and the integers as 0.
''' </summary>
Public Class CLS_RibbonConfigurationInfo
#Region "atributos"
    ''' <summary>
    ''' These are database column names. They must match the schema even when a property's spelling
    ''' differs.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id" ''Do not translate (only enter at database)
        Public Const ParentId As String = "ParentId" ''Do not translate (only enter at database)
        Public Const Description As String = "Description" ''Do not translate (only enter at database)
        Public Const MenuOptionId As String = "MenuOptionId" ''Do not translate (only enter at database)
        ''' <summary>
        ''' Order is a SQL reserved word, so statements that use this column must quote it.
        ''' </summary>
        Public Const Order As String = "Order" ''Do not translate (only enter at database)
        Public Const ItemType As String = "ItemType" ''Do not translate (only enter at database)
        Public Const ProgramCode As String = "ProgramCode" ''Do not translate (only enter at database)
    End Class
#End Region
#Region "propiedades"
    Public Property Id As Integer
    Public Property ParentId As Integer
    Public Property Descripcion As String
    Public Property MenuOptionId As Integer
    Public Property Order As Integer
    Public Property ItemType As Integer
    Public Property ProgramCode As String
#End Region

End Class
End Namespace
