' Describes one field of a policy configuration: its name, type and section, plus flags for group,
' charge, credit and capture-id roles. DBFieldName gives the column each value maps to.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_PolicyFieldConfigInfo
        ''' <summary>
        ''' The three strings start empty rather than Nothing, the four flags start False and both
        ''' ids start at 0.
        ''' </summary>
        Public Sub New()
            _FieldName = String.Empty
            _FieldType = String.Empty
            _SectionType = String.Empty
        End Sub
        Public Property Id As Integer
        Public Property ConfigurationId As Integer
        Public Property FieldName As String
        Public Property FieldType As String
        Public Property SectionType As String
        Public Property IsGroup As Boolean
        Public Property IsCharge As Boolean
        Public Property IsCredit As Boolean
        Public Property IsIdCaptura As Boolean

        ''' <summary>
        ''' Three flag constants add a Field suffix to the property name, but IsIdCaptura does not,
        ''' so match by column rather than by property name.
        ''' </summary>
        Public Class DBFieldName
            Public Const Id As String = "Num_doc"
            Public Const ConfigurationId As String = "IdCaptura"
            Public Const FieldName As String = "NombreCampo"
            Public Const FieldType As String = "TipoCampo"
            Public Const SectionType As String = "Seccion"
            Public Const IsGroupField As String = "IsGrupo"
            Public Const IsChargeField As String = "IsCargo"
            Public Const IsCreditField As String = "IsAbono"
            Public Const IsIdCaptura As String = "IsIdCaptura"
        End Class
    End Class
End Namespace
