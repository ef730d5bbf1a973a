' Holds one sales-executive record as plain settable properties, with a nested class of constant
' column names to use when this record is filled from or written to a data row.
Namespace eBOOK.EntityObjects.DefaultBooks
    Public Class CLS_EjecutivoVentasInfo
        Public Property EjecutivoVentas As String
        Public Property eMail As String
        Public Property ParticipaEnLand As String
        Public Property Lider As String
        Public Property cveEjecutivo As String
        Public Property Equipo As String
        Public Property UltimoCorreoLan As Integer

        ''' <summary>
        ''' Each constant's text is exactly the name of the property it stands for. For example, the
        ''' column for Lider is "Lider", so a row's column names and this class's property names
        ''' match one to one.
        ''' </summary>
        Public Class DataBaseFieldname
            Public Const EjecutivoVentas As String = "EjecutivoVentas"
            Public Const eMail As String = "eMail"
            Public Const ParticipaEnLand As String = "ParticipaEnLand"
            Public Const Lider As String = "Lider"
            Public Const cveEjecutivo As String = "cveEjecutivo"
            Public Const Equipo As String = "Equipo"
            Public Const UltimoCorreoLan As String = "UltimoCorreoLan"
        End Class

    End Class
End Namespace
