' Pairs a book source field name with a target prompt; the only constructor takes both, so there
' is no parameterless way to create an instance.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_ComplementaryTemplateControlRelationInfo

        Public Sub New(pBookSourceField As String, pTargetPrompt As String)
            BookSourceField = pBookSourceField
            TargetPrompt = pTargetPrompt
        End Sub
        Public Property BookSourceField As String
        Public Property TargetPrompt As String
    End Class
End Namespace
