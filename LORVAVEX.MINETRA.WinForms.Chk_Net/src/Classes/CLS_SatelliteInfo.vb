' Holds three plain string properties: a satellite name, a version and a URL.
Namespace Classes

    Public Class CLS_SatelliteInfo
        Property Satellite As String
        Property Version As String
        Property URL As String
    End Class

End Namespace
