' Holds a company's id, names, phone and fiscal address, and cleans the RFC each time it is read
' while the raw value stays stored.
Namespace eBook.EntityObjects.DefaultBooks

    Public Class CLS_CompaniaInfo

#Region "Propiedades"

        Private _rfc As String = String.Empty

        Public Property Id As Integer = 0

        Public Property Rfc As String
            Get
                ' The value is cleaned on every read, so an RFC set with dashes comes back without
                ' them.
                Return ParseRfcString(_rfc)
            End Get
            Set(ByVal value As String)
                _rfc = value
            End Set
        End Property

        Public Property NombreComercial As String = String.Empty

        Public Property RazonSocial As String = String.Empty

        Public Property DomicilioFical As New CLS_DomicilioInfo()

        Public Property Telefono As String = String.Empty

#End Region

#Region "Metodos"

        Public Function ParseRfcString(ByVal Rfc As String) As String
            Dim rfcp As String = Rfc

            ' Null or empty input is returned as is; otherwise " AB-12_3 " becomes "AB123".
            If Not String.IsNullOrEmpty(Rfc) Then
                rfcp = Rfc.Trim()
                rfcp = Replace(rfcp, "-", String.Empty)
                rfcp = Replace(rfcp, "_", String.Empty)
            End If

            Return rfcp
        End Function

#End Region

    End Class

End Namespace
