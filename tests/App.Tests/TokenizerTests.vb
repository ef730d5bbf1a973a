' The tokenizer.
Public Class TokenizerTests

    <Fact>
    Public Sub NextTokenWalksEveryPartThenGivesEmpty()
        Dim tokenizer As New Tokenizer()
        tokenizer.Start("uno;dos;;tres")
        tokenizer.SetDelimiter(";")
        ' Two adjacent delimiters yield an empty token. Once the input is used up, each further
        ' call returns an empty string as well.
        For Each expected In {"uno", "dos", "", "tres", "", ""}
            Assert.Equal(expected, tokenizer.NextToken())
        Next
    End Sub

End Class
