Namespace CHK_NET.EntityObjects
    ''' <summary>
    ''' Licence state of one satellite program. Until set, dates read as Date.MinValue and both
    ''' flags as False, so an unloaded object reads as inactive and unlicensed.
    ''' </summary>
    Public Class CLS_SatelliteInfo
        ''' <summary>
        ''' Código de programa.
        ''' </summary>
        Public Property ProgramCode() As String
        ''' <summary>
        ''' Llave serial ó llave de seguridad.
        ''' </summary>
        Public Property SerialKey() As String
        ''' <summary>
        ''' Fecha de creación.
        ''' </summary>
        Public Property CreationDate() As Date
        ''' <summary>
        ''' Indica si esta activo o no el satelite.
        ''' </summary>
        Public Property IsActive() As Boolean
        ''' <summary>
        ''' Fecha de expiración.
        ''' </summary>
        Public Property ExpirationDate() As Date
        ''' <summary>
        ''' Versión.
        ''' </summary>
        Public Property Version() As String
        ''' <summary>
        ''' Última vez que fue verificada.
        ''' </summary>
        Public Property VerificationDate() As Date
        ''' <summary>
        ''' Indica si el satélite esta licenciado.
        ''' </summary>
        Public Property LicenseEnabled() As Boolean

        ''' <exclude />
        Public Class FieldName
            Public Const ProgramCode As String = "ProgramCode"
            Public Const SerialKey As String = "SerialKey"
            Public Const CreationDate As String = "CreationDate"
            Public Const IsActive As String = "IsActive"
            Public Const ExpirationDate As String = "ExpirationDate"
            Public Const Version As String = "Version"
            ''' <summary>
            ''' The first six keys match their property names, but these two are FIELD06 and
            ''' FIELD07. Stored data is found by these exact strings, so renaming a property must
            ''' leave them unchanged.
            ''' </summary>
            Public Const VerificationDate As String = "FIELD06"
            Public Const LicenseEnabled As String = "FIELD07"
        End Class
    End Class
End Namespace
