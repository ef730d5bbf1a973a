Imports System.Windows.Forms

' The message boxes of one test are closed by its own timer: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes the message boxes that a routine under test shows, so that the test does not wait on them,
''' and keeps their texts. While it lives, a Windows Forms timer on the test's thread (the box's modal
''' loop runs it) closes the open box on each tick. Use it in a Using block around the call.
''' </summary>
Public NotInheritable Class MessageBoxes
    Implements IDisposable

    Private ReadOnly Reloj As New Timer With {.Interval = 50}

    ''' <summary>
    ''' The text of each box closed, in order.
    ''' </summary>
    Public ReadOnly Property Texts As New List(Of String)

    Public Sub New()
        AddHandler Reloj.Tick, AddressOf Cierra
        Reloj.Start()
    End Sub

    Private Sub Cierra(sender As Object, e As EventArgs)
        For Each Caja As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Mono's message box is a form of its own (MessageBoxForm) that keeps its text in a field.
            Dim Campo = Caja.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If Campo Is Nothing Then Continue For
            Texts.Add(CStr(Campo.GetValue(Caja)))
            Caja.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Dispose()
    End Sub

End Class
