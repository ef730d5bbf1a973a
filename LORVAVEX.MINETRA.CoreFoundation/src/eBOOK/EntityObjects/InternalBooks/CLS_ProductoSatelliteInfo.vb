' Holds one satellite product's catalog data: name, version, description, URL, executable, icon,
' license, and installation and expiration dates. Fieldnames maps each property to its column.
Imports System.ComponentModel
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_ProductoSatelliteInfo
        ''' <summary>
        ''' Both dates start at Date.MinValue, so a date never assigned reads as that value, and the
        ''' string properties stay Nothing.
        ''' </summary>
        Public Sub New()
            ExpirationDate = Date.MinValue
            InstallationDate = Date.MinValue
        End Sub
        Public Property Id As Integer
        Public Property Name As String
        Public Property Version As String
        Public Property Description As String
        Public Property URL As String
        Public Property ExeFile As String
        Public Property Icon As String
        Public Property ExpirationDate As Date
        Public Property License As String
        Public Property InstallationDate As Date

        Public Class Fieldnames
            Public Const Id As String = "NUM_DOC"
            Public Const Name As String = "Name"
            Public Const Version As String = "Version"
            Public Const Description As String = "Description"
            Public Const URL As String = "URL"
            Public Const ExeFile As String = "ExeFile"
            Public Const Icon As String = "Icon"
            Public Const ExpirationDate As String = "ExpirationDate"
            Public Const InstallationDate As String = "InstallationDate"
            ''' <summary>
            ''' License is the one property whose column name differs from it, ProductLicense.
            ''' </summary>
            Public Const License As String = "ProductLicense"
        End Class
    End Class
End Namespace
