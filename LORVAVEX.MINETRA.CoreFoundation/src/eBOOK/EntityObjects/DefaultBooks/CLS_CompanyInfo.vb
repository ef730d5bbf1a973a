' Holds a company's address, phone, fax, web, email and identity data as plain auto-properties
' with no defaults, so each string starts as Nothing and Id starts as 0. The nested FieldName
' class holds one string constant per property, naming the field that matches it.
Namespace eBook.EntityObjects.DefaultBooks

    Public Class CLS_CompanyInfo

#Region "Propiedades"

        Public Class FieldName
            ''' <summary>
            ''' Id matches the field NUM_DOC rather than a field named Id, the same as in
            ''' CLS_BankInfo.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Calle As String = "Calle"
            Public Const Colonia As String = "Colonia"
            Public Const CodigoPostal As String = "CodigoPostal"
            Public Const Fax As String = "Fax"
            Public Const Localidad As String = "Localidad"
            Public Const Municipio As String = "Municipio"
            Public Const NoExterior As String = "NoExterior"
            Public Const NoInterior As String = "NoInterior"
            Public Const NombreComercial As String = "NombreComercial"
            Public Const RazonSocial As String = "RazonSocial"
            Public Const Referencia As String = "Referencia"
            Public Const RFC As String = "RFC"
            Public Const Estado As String = "Estado"
            ''' <summary>
            ''' Telefono1 matches the field Telefono, while Telefono2 keeps its own name, so the two
            ''' are not symmetric.
            ''' </summary>
            Public Const Telefono1 As String = "Telefono"
            Public Const Telefono2 As String = "Telefono2"
            Public Const Web As String = "Web"
            Public Const Correo As String = "Correo"
            Public Const Pais As String = "Pais"
        End Class

#Region "Completed"

        Public Property Id As Integer

        Public Property Calle As String

        Public Property Colonia As String

        Public Property CodigoPostal As String

        Public Property Fax As String

        Public Property Localidad As String

        Public Property Municipio As String

        Public Property NoExterior As String

        Public Property NoInterior As String

        Public Property NombreComercial As String

        Public Property RazonSocial As String

        Public Property Referencia As String

        ''' <summary>
        ''' Unlike CLS_CompaniaInfo.Rfc, the RFC here is kept exactly as assigned, with no trimming
        ''' and no removal of hyphens or underscores.
        ''' </summary>
        Public Property RFC As String

        Public Property Estado As String

        Public Property Telefono1 As String

        Public Property Telefono2 As String

        Public Property Web As String

        Public Property Correo As String

        Public Property Pais As String

#End Region

#End Region

    End Class

End Namespace
