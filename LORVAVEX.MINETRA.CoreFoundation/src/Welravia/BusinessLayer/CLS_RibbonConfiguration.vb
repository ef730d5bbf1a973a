' Wraps the ribbon data-layer class of the same name: most members forward to it, and several
' rethrow its errors as a new Exception with a Spanish prefix plus the original message. A ribbon
' is built top down, because the page's id becomes the group's ParentId and the group's id becomes
' each item's ParentId. The RibbonAdd methods first look an element up by program code, type,
' description and parent, so running them again reuses existing rows and only corrects Order.
' CreateRibbonPageOptions builds a new page in one call, with a single group named after the page.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.BusinessLayer
''' <summary>
''' Business facade over the ribbon data layer. Pages are type 2, groups type 3 and items type 5,
''' each linked to its container through ParentId.
''' </summary>
Public Class CLS_RibbonConfiguration


    ''' <summary>
    ''' Created with each instance and used by every member.
    ''' </summary>
    Private Property RibbonData As New LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer.CLS_RibbonConfiguration

#Region "Ribbon Configuration"
    Public Function GetSimpleTable() As DataTable
        Return RibbonData.GetSimpleTable
    End Function
    Public Function GetUnassignedOptionMenu() As DataTable
        Return RibbonData.GetUnassignedOptionMenu
    End Function
    Public Function GetOptionMenu() As DataTable
        Return RibbonData.GetOptionMenu
    End Function
    Public Function PageAlreadyExists(PageName As String) As Boolean
        Return RibbonData.PageAlreadyExists(PageName)
    End Function
    ''' <summary>
    ''' Returns column 0 of the first matching row. When Menu is Nothing, has no rows or has no
    ''' match, Return Nothing in an Integer function yields 0, and callers treat 0 as "not found".
    ''' </summary>
    Public Function GetMenuOptionId(OptionName As String, Menu As DataTable) As Integer
        If Menu IsNot Nothing Then
            If Menu.Rows.Count > 0 Then
                ' The option name is matched against column 1, the option's description
                ' (MenuItemDescription). Single quotes are doubled so the name is a valid Select
                ' literal, so O'Brien becomes MenuItemDescription='O''Brien'. A null name is
                ' matched as an empty string.
                Dim ssql As String = String.Format("{0}='{1}'", Menu.Columns(1).ColumnName, If(OptionName, String.Empty).Replace("'", "''"))
                ' An empty sort string and CurrentRows leave out deleted rows, and only the first
                ' returned row is used.
                Dim foundRows() As DataRow = Menu.Select(ssql, String.Empty, DataViewRowState.CurrentRows)
                If foundRows IsNot Nothing Then
                    If foundRows.Length > 0 Then
                        Return foundRows(0)(0)
                    End If
                End If
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns True whenever OptionNames has entries, even if the page already existed and nothing
    ''' was written. A Nothing or empty list returns Nothing, which is False for a Boolean.
    ''' </summary>
    Public Function CreateRibbonPageOptions(PageName As String, OptionNames As List(Of String), ProgramCode As String) As Boolean
        If OptionNames IsNot Nothing Then
            If OptionNames.Count > 0 Then
                Dim pageId As Integer
                ' An existing page is left untouched, so none of its groups or items are added or
                ' reordered here.
                If Me.PageAlreadyExists(PageName) = False Then
                    Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo With {.Descripcion = PageName, .ItemType = 2, .ParentId = 0, .ProgramCode = ProgramCode}
                    pageId = Me.InsertParent(RibbonConfigurationInfo)

                    ' The group takes the page's own name and keeps the default Order.
                    Dim groupInfo As New CLS_RibbonConfigurationInfo With {.Descripcion = PageName, .ItemType = 3, .ParentId = pageId, .ProgramCode = ProgramCode}
                    Dim groupId As Integer = Me.InsertParent(groupInfo)

                    ' The option table is read once and then searched for each name.
                    Dim optionMenu As DataTable = Me.GetOptionMenu
                    Dim itemOrder As Integer = 0
                    For Each optionName In OptionNames
                        Dim menuOptionId As Integer = Me.GetMenuOptionId(optionName, optionMenu)
                        ' Unknown names are skipped without using up a position, so A, X
                        ' (unknown), B get Order 0 and 1.
                        If menuOptionId > 0 Then
                            Dim childInfo As New CLS_RibbonConfigurationInfo With {.Descripcion = optionName, .ItemType = 5, .MenuOptionId = menuOptionId, .Order = itemOrder, .ParentId = groupId, .ProgramCode = ProgramCode}
                            Me.InsertChild(childInfo)
                            itemOrder += 1
                        End If
                    Next
                End If
                Return True
            End If
        End If
        Return Nothing
    End Function

    Public Function InsertChild(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Return RibbonData.InsertChild(RibbonConfigurationInfo)
    End Function


    Public Function InsertParent(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Return RibbonData.InsertParent(RibbonConfigurationInfo)
    End Function

    ''' <summary>
    ''' With no As clause, the data layer's result comes back typed as Object.
    ''' </summary>
    Public Function GetPageConfiguration(PageName As String, Optional ProgramCode As String = Nothing)
        Return RibbonData.GetPageConfiguration(PageName, ProgramCode)
    End Function
#End Region

#Region " AQUI "
    ''' <summary>
    ''' Get-or-create: an existing page's id is returned unchanged and its row is not updated.
    ''' </summary>
    Public Function RibbonAddPage(PageName As String, ProgramCode As String) As Integer
        Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
        With RibbonConfigurationInfo
            .Descripcion = PageName
            .ParentId = 0
            .Order = 0
            .ItemType = 2
            .ProgramCode = ProgramCode
            ' The program code is part of the key, so the same name under another program code
            ' produces a separate page.
            .Id = RibbonData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
            If .Id <= 0 Then
                .Id = InsertParent(RibbonConfigurationInfo)
            End If
        End With
        Return RibbonConfigurationInfo.Id
    End Function

    ''' <summary>
    ''' Unlike pages, an existing group has its Order synced. If it is stored with Order 1, a call
    ''' with 3 writes 3, and a call with 1 writes nothing.
    ''' </summary>
    Public Function RibbonAddGroup(PageId As Integer, Order As Integer, GroupName As String, ProgramCode As String) As Integer
        Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
        With RibbonConfigurationInfo
            .Descripcion = GroupName
            .ParentId = PageId
            .Order = Order
            .ItemType = 3
            .ProgramCode = ProgramCode
            .Id = RibbonData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
        End With
        If RibbonConfigurationInfo.Id <= 0 Then
            RibbonConfigurationInfo.Id = InsertParent(RibbonConfigurationInfo)
        Else
            ' The stored field value is converted to Integer for the comparison.
            Dim currentOrder As Integer = Me.RibbonData.RibbonGetFieldValue(RibbonConfigurationInfo.Id, "Order")
            If RibbonConfigurationInfo.Order <> currentOrder Then
                Me.RibbonData.RibbonUpdateOrder(RibbonConfigurationInfo.Id, RibbonConfigurationInfo.Order)
            End If
        End If
        Return RibbonConfigurationInfo.Id
    End Function

    ''' <summary>
    ''' Each name's index in MenuOptions becomes its Order, so the list order is the display order.
    ''' MenuOptions must not be Nothing because the loop enumerates it directly.
    ''' </summary>
    Public Sub RibbonAddItems(GroupId As Integer, MenuOptions As List(Of String), ProgramCode As String)
        Dim itemOrder As Integer = 0
        For Each OptionName In MenuOptions
            Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
            With RibbonConfigurationInfo
                ' Resolves the option id from the name and program code through the data layer.
                ' This is a different overload from the parameterless GetOptionMenu that returns
                ' the whole table.
                .MenuOptionId = Me.RibbonData.GetOptionMenu(OptionName, ProgramCode)
                .Descripcion = OptionName
                .ItemType = 5
                .Order = itemOrder
                .ParentId = GroupId
                .ProgramCode = ProgramCode
                ' Items are matched by description under GroupId. For an existing item only Order
                ' is compared and rewritten, and the MenuOptionId just resolved is not saved to
                ' it.
                .Id = RibbonData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
            End With
            If RibbonConfigurationInfo.Id <= 0 Then
                RibbonConfigurationInfo.Id = InsertChild(RibbonConfigurationInfo)
            Else
                Dim currentOrder As Integer = Me.RibbonData.RibbonGetFieldValue(RibbonConfigurationInfo.Id, "Order")
                If RibbonConfigurationInfo.Order <> currentOrder Then
                    Me.RibbonData.RibbonUpdateOrder(RibbonConfigurationInfo.Id, RibbonConfigurationInfo.Order)
                End If
            End If
            ' The counter advances for every name, whether the item was inserted or already
            ' present.
            itemOrder += 1
        Next
    End Sub

    Public Sub RibbonRemoveEmptyGroups(PageId As Integer)
        RibbonData.RibbonRemoveEmptyGroups(PageId)
    End Sub

    Public Sub RibbonRemoveMissingItems(GroupId As Integer, CurrentOptionsList As List(Of String))
        ' RibbonCleanObsoleteGroup passes Nothing as the list.
        RibbonData.RibbonRemoveMissingItems(GroupId, CurrentOptionsList)
    End Sub

    Public Sub RibbonFixGroupProgramCode(PageId As Integer, ProgramCode As String)
        RibbonData.RibbonFixGroupProgramCode(PageId, ProgramCode)
    End Sub

    ''' <summary>
    ''' Clears a named group with no current options and sets its Order to 9999, keeping the group
    ''' row. It does nothing when the group is not found.
    ''' </summary>
    Public Sub RibbonCleanObsoleteGroup(PageId As Integer, GroupName As String, ProgramCode As String)
        Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
        With RibbonConfigurationInfo
            .Descripcion = GroupName
            .ItemType = 3
            .ParentId = PageId
            .Order = 9999
            .ProgramCode = ProgramCode
            .Id = RibbonData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
        End With
        If RibbonConfigurationInfo.Id > 0 Then
            Me.RibbonRemoveMissingItems(RibbonConfigurationInfo.Id, Nothing)
            Me.RibbonData.RibbonUpdateOrder(RibbonConfigurationInfo.Id, RibbonConfigurationInfo.Order)
        End If
    End Sub

    Public Function RibbonGetElementById(Id As Integer) As CLS_RibbonConfigurationInfo
        Try
            ' The rethrown exception carries only ex.Message, not the original exception.
            Return RibbonData.RibbonGetElementById(Id)
        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener Informaci" & Chr(243) & "n del Ribbon: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Uses the same four-part key as the RibbonAdd methods, where a result of 0 or less means "not
    ''' present".
    ''' </summary>
    Public Function RibbonGetElementId(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Dim RibbonId As Integer
        Try
            With RibbonConfigurationInfo
                RibbonId = RibbonData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
            End With
            Return RibbonId
        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener Id del Ribbon: {0}", ex.Message))
        End Try
    End Function

    Public Function FindProgramCodeItem(ItemId As Integer) As String
        Try
            Return RibbonData.FindProgramCodeItem(ItemId)
        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener Informaci" & Chr(243) & "n del Ribbon: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' An Id above 0 selects update, otherwise insert. A Nothing argument skips both and returns
    ''' the Integer default, 0.
    ''' </summary>
    Public Function SaveParents(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Try
            If RibbonConfigurationInfo IsNot Nothing Then
                If RibbonConfigurationInfo.Id > 0 Then
                    Return RibbonData.UpdateParent(RibbonConfigurationInfo)
                Else
                    Return RibbonData.InsertParent(RibbonConfigurationInfo)
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error al salvar : {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' There is no Nothing check, so a null argument raises an exception inside the Try and is
    ''' rethrown with the save message. Inserts go through Me.InsertChild, which reaches the same
    ''' data-layer call.
    ''' </summary>
    Public Function SaveChild(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Try
            If RibbonConfigurationInfo.Id > 0 Then
                Return RibbonData.UpdateChild(RibbonConfigurationInfo)
            Else
                Return Me.InsertChild(RibbonConfigurationInfo)
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("Error al salvar: {0}", ex.Message))
        End Try
    End Function
#End Region

#Region " Delete for Ribbon "

    ''' <summary>
    ''' A Nothing or empty list skips the data layer entirely, so calling with nothing to delete
    ''' does nothing.
    ''' </summary>
    Public Sub RibbonRemoveItems(ListItems As List(Of Integer))
        Try
            If ListItems IsNot Nothing Then
                If ListItems.Count > 0 Then
                    RibbonData.RibbonRemoveItems(ListItems)
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error al eliminar: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same guard as the overload above, but the program code is also passed to the data layer.
    ''' </summary>
    Public Sub RibbonRemoveItems(ProgramCode As String, ListItems As List(Of Integer))
        Try
            If ListItems IsNot Nothing Then
                If ListItems.Count > 0 Then
                    RibbonData.RibbonRemoveItems(ProgramCode, ListItems)
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error al eliminar: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Takes no page or program code and hands the whole cleanup to the data layer.
    ''' </summary>
    Public Sub RibbonRemoveEmtyPagesAndGroups()
        Try
            Me.RibbonData.RibbonRemoveEmtyPagesAndGroups()
        Catch ex As Exception
            Throw New Exception(String.Format("Error al eliminar: {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
End Namespace
