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

End Class
End Namespace
