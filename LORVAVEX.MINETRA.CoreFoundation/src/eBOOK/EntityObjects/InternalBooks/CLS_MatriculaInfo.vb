' Holds one numbering series: its Serie code, description and NextFol value, with
' DatabaseFieldNames giving the field name for each.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_MatriculaInfo
#Region "Clase de campos de la base de datos"
    Public Class DatabaseFieldNames
        Public Const Id As String = "Num_Doc"
        Public Const Serie As String = "Serie"
        Public Const Descripcion As String = "Descripcion"
        Public Const NextFol As String = "NextFol"
    End Class
#End Region
#Region "Propiedades"
    ''' <summary>
    ''' The default is -1, not 0, so a new instance that is never assigned reports -1.
    ''' </summary>
    Public Property NextFol() As Integer = -1
    Public Property Descripcion() As String
    Public Property Serie() As String
    Public Property Id() As Integer
#End Region
End Class
End Namespace
