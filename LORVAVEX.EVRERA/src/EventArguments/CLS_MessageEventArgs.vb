Namespace EventArguments

''' <summary>
''' Eventarg for All Messages Management 
''' </summary>
Public Class CLS_MessageEventArgs
    Inherits EventArgs


    ''' <summary>
    ''' Stores the text as given, including Nothing; handlers may still replace it.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        Me.Message = Message
    End Sub

    Public Property Message As String

End Class

End Namespace
