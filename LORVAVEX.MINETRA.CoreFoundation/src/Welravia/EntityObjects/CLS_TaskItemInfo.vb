Namespace Welravia.EntityObjects
''' <summary>
''' Items point to their successors by NextItemSucc and NextItemFail. These are plain integers, and
''' 0 is what a new item holds.
''' </summary>
Public Class CLS_TaskItemInfo
#Region "atributos"
    ''' <summary>
    ''' These are column names and differ from the property names. Pre_Proc and Post_Proc back
    ''' InputVariables and OutputVariables.
    ''' </summary>
    Public Class FieldName
        Public Const TaskListId As String = "TaskList_Id" ''Do not translate (only enter at database)
        Public Const ItemId As String = "Item_Id" ''Do not translate (only enter at database)
        Public Const ItemDescription As String = "Item_Desc" ''Do not translate (only enter at database)
        Public Const ItemTypeId As String = "ItemTypeId" ''Do not translate (only enter at database)
        Public Const ItemParam As String = "ItemParam" ''Do not translate (only enter at database)
        Public Const ItemOrder As String = "Item_Order" ''Do not translate (only enter at database)
        Public Const NextItemSucc As String = "Next_Item_Succ" ''Do not translate (only enter at database)
        Public Const NextItemFail As String = "Next_Item_Fail" ''Do not translate (only enter at database)
        Public Const EnabledStatus As String = "EnabledStatus" ''Do not translate (only enter at database)
        Public Const RunStatus As String = "Run_Status" ''Do not translate (only enter at database)
        Public Const InputVariables As String = "Pre_Proc" ''Do not translate (only enter at database)
        Public Const OutputVariables As String = "Post_Proc" ''Do not translate (only enter at database)
        Public Const LastExecution As String = "Last_Run" ''Do not translate (only enter at database)
    End Class
#End Region
#Region "constructores"
    ''' <summary>
    ''' Strings start empty. Ids, order, status and the next-item links stay 0.
    ''' </summary>
    Public Sub New()
        Me.ItemDescription = String.Empty
        Me.ItemParam = String.Empty
        ' LastExecution starts at today's midnight, so a never-run item is not marked by
        ' Date.MinValue.
        Me.LastExecution = Today
        Me.InputVariables = String.Empty
        Me.OutputVariables = String.Empty
    End Sub
#End Region
#Region "propiedades"
    Public Property TaskListId As Integer
    Public Property ItemId As Integer
    Public Property ItemDescription As String
    Public Property ItemTypeId As Integer
    Public Property ItemParam As String
    Public Property ItemOrder As Integer
    Public Property NextItemSucc As Integer
    Public Property NextItemFail As Integer
    Public Property EnabledStatus As Integer
    Public Property ExecutionStatus As Integer
    Public Property LastExecution As Date
    Public Property InputVariables As String
    Public Property OutputVariables As String
#End Region

End Class
End Namespace
