Imports System.Data.SqlClient

Namespace eBOOK.DataLayer
''' <summary>
''' An open transaction that several book operations share; they run on its connection.
''' </summary>
Public Class CLS_SqlCommandWithTransaction

    Public Sub New(ByVal Transaction As SqlTransaction)
        Me.Transaction = Transaction
    End Sub

    Public Property Transaction As SqlTransaction

    Public ReadOnly Property Connection As SqlConnection
        Get
            Return Transaction.Connection
        End Get
    End Property

    ''' <summary>
    ''' A command on the transaction's connection, with one parameter per name and value.
    ''' </summary>
    Public Function CreateCommand(ByVal Sql As String, ByVal Names As String(), ByVal Values As Object()) As SqlCommand
        Dim Command As New SqlCommand(Sql, Connection, Transaction)
        If Names IsNot Nothing Then
            For i As Integer = 0 To Names.Length - 1
                Command.Parameters.AddWithValue(Names(i), Values(i))
            Next
        End If
        Return Command
    End Function

    ''' <summary>
    ''' The rows that Sql selects, run on the transaction.
    ''' </summary>
    Public Function ExecuteDatatable(ByVal Sql As String, ByVal Names As String(), ByVal Values As Object()) As DataTable
        Dim Result As New DataTable
        Using Command As SqlCommand = CreateCommand(Sql, Names, Values)
            Using Adapter As New SqlDataAdapter(Command)
                Adapter.Fill(Result)
            End Using
        End Using
        Return Result
    End Function

End Class
End Namespace
