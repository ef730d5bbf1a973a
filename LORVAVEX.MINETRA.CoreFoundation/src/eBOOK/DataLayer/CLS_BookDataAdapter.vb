Imports System.Data.SqlClient

Namespace eBOOK.DataLayer
''' <summary>
''' The commands a book's data adapters save with, made from the ones SqlCommandBuilder generates.
''' Each is a copy, so it outlives the builder. A book row is never removed: deleting it marks the
''' header's Erased or the detail's deleted column.
''' </summary>
Public NotInheritable Class CLS_BookDataAdapter

    Public Shared Function GetBookInsertCommand(ByVal Command As SqlCommand) As SqlCommand
        Return Command.Clone()
    End Function

    Public Shared Function GetBookUpdateCommand(ByVal Command As SqlCommand) As SqlCommand
        Return Command.Clone()
    End Function

    Public Shared Function GetBookDeleteCommand(ByVal TableName As String, ByVal Command As SqlCommand) As SqlCommand
        Return GetLogicDeleteCommand(TableName, "Erased", Command)
    End Function

    Public Shared Function GetBookDetInsertCommand(ByVal Command As SqlCommand) As SqlCommand
        Return Command.Clone()
    End Function

    Public Shared Function GetBookDetUpdateCommand(ByVal Command As SqlCommand) As SqlCommand
        Return Command.Clone()
    End Function

    Public Shared Function GetBookDetDeleteCommand(ByVal TableName As String, ByVal Command As SqlCommand) As SqlCommand
        Return GetLogicDeleteCommand(TableName, "deleted", Command)
    End Function

    ''' <summary>
    ''' Keeps the builder's WHERE and its parameters; only the statement before it changes.
    ''' </summary>
    Private Shared Function GetLogicDeleteCommand(ByVal TableName As String, ByVal Column As String, ByVal Command As SqlCommand) As SqlCommand
        Dim LogicDelete As SqlCommand = Command.Clone()
        Dim Where As Integer = Command.CommandText.IndexOf(" WHERE ", StringComparison.OrdinalIgnoreCase)
        LogicDelete.CommandText = String.Format("UPDATE [{0}] SET [{1}] = 1{2}", TableName, Column, Command.CommandText.Substring(Where))
        Return LogicDelete
    End Function

End Class
End Namespace
