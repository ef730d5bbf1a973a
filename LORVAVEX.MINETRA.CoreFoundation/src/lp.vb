' Stand-in for the hidden-string lookup lp: the real strings are not in the project, so each name comes
' back as its own text (lp.LiteralDeny gives "LiteralDeny"), never a decoded value. The virtual books
' (eBOOK CLS_BookVirtual, business and data layers) take their messages and stored literals from it
' (README, stand-ins).
Namespace Global
Friend NotInheritable Class lp

    Public Shared ReadOnly Property BookNotVirtual As String = NameOf(BookNotVirtual)
    Public Shared ReadOnly Property CantGenerateStoredProcedure As String = NameOf(CantGenerateStoredProcedure)
    Public Shared ReadOnly Property CantUpdateVirtualBook As String = NameOf(CantUpdateVirtualBook)
    Public Shared ReadOnly Property CatalogSubNoMDB As String = NameOf(CatalogSubNoMDB)
    Public Shared ReadOnly Property DocTemplateErrTC As String = NameOf(DocTemplateErrTC)
    Public Shared ReadOnly Property ErrCatalogSub As String = NameOf(ErrCatalogSub)
    Public Shared ReadOnly Property ErrOutPreviewDoc As String = NameOf(ErrOutPreviewDoc)
    Public Shared ReadOnly Property KeyColumnsNotFound As String = NameOf(KeyColumnsNotFound)
    Public Shared ReadOnly Property LiteralConfirmation As String = NameOf(LiteralConfirmation)
    Public Shared ReadOnly Property LiteralDeny As String = NameOf(LiteralDeny)
    Public Shared ReadOnly Property LiteralTypeDate As String = NameOf(LiteralTypeDate)
    Public Shared ReadOnly Property LiteralTypeKey As String = NameOf(LiteralTypeKey)
    Public Shared ReadOnly Property LiteralTypeString As String = NameOf(LiteralTypeString)
    Public Shared ReadOnly Property RetriveBookInfoErr As String = NameOf(RetriveBookInfoErr)
    Public Shared ReadOnly Property RetriveBookInfoErrMes As String = NameOf(RetriveBookInfoErrMes)
    Public Shared ReadOnly Property SavePluginInfoErr As String = NameOf(SavePluginInfoErr)
    Public Shared ReadOnly Property Top100TableNameNull As String = NameOf(Top100TableNameNull)

End Class
End Namespace
