''' <summary>
''' Event data for a grid cell, holding its row, its column and a Boolean enable value, all filled
''' by the constructor.
''' </summary>
Public Class DataGridEnableEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' The row comes before the column here, the reverse of the order of the property declarations.
    ''' </summary>
    Public Sub New(row As Integer, col As Integer, val As Boolean)
        Me.Column = col
        Me.Row = row
        Me.EnableValue = val
    End Sub
    Public Property Column As Integer
    Public Property Row As Integer
    Public Property EnableValue As Boolean
End Class
