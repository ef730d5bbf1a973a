Namespace eBOOK.BusinessLayer
''' <summary>
''' The fields of a template, in their order.
''' </summary>
Public Class CLS_Template_Field_Collection
    Inherits System.Collections.CollectionBase

    Public Function Add(ByVal Field As Object) As Integer
        Return List.Add(Field)
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
        Get
            Return List(Index)
        End Get
    End Property

End Class
End Namespace
