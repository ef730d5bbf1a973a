' Holds a bank's id, key, short name and legal name, with FieldName giving the field name that
' matches each property.
Namespace eBook.EntityObjects.DefaultBooks

    ''' <summary>
    ''' Descripción breve de CLS_BankInfo
    ''' </summary>
    Public Class CLS_BankInfo

#Region "Propiedades"

        Public Class FieldName
            ''' <summary>
            ''' Id maps to NUM_DOC, while every other constant equals its property name.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const NombreCorto As String = "NombreCorto"
            Public Const RazonSocial As String = "RazonSocial"
        End Class

#Region "Completed"

        Public Property Id As Integer


        Public Property Clave As String


        Public Property NombreCorto As String


        Public Property RazonSocial As String

#End Region

#End Region

    End Class

End Namespace
