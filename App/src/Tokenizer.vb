''' <summary>
''' Splits a text on a delimiter and returns the pieces one by one; Start or SetDelimiter must run
''' before NextToken, because each re-splits the whole text and rewinds the cursor.
''' </summary>
Public NotInheritable Class Tokenizer
    Dim source As String
    Dim position As Integer
    Dim delimiter As String = StringLookup.a(2107331627)
    Dim parts() As String

    Public Sub New()
    End Sub
    Public Sub Start(ByVal text As String)
        source = text
        SetDelimiter(StringLookup.a(2107331627))
    End Sub
    Public Sub SetDelimiter(ByVal newDelimiter As String)
        delimiter = newDelimiter
        parts = Split(source, newDelimiter)
        ' Starting at -1 makes the first NextToken return piece 0.
        position = -1
    End Sub
    Public Function NextToken() As String
        Dim token As String

        If position < UBound(parts) Then
            position = position + 1
            token = parts(position)
        Else
            ' Past the last piece every call returns an empty string, the same value an empty
            ' piece gives.
            token = String.Empty
        End If

        Return token
    End Function
End Class
