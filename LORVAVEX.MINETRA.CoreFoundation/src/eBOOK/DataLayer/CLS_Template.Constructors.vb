Namespace eBook.DataLayer
''' <summary>
''' The constructors of the template's data layer (CLS_Template.vb holds its methods).
''' </summary>
Partial Public Class CLS_Template
    Inherits CLS_CONF_DOC

    Public Sub New()
    End Sub

    Public Sub New(ByVal Cve_Doc As Integer)
        MyBase.New(Cve_Doc)
    End Sub

End Class
End Namespace
