' Holds one serial key record as bare auto-properties with no initialisers, so unset strings stay
' Nothing and unset dates hold Date.MinValue.
Namespace Chk_Net.EntityObjects

    Public Class CLS_SatelliteSerialKeyInfo
        Public Property ProgramCode As String

        Public Property SerialKey As String
        Public Property CreationDate As Date
        Public Property IsActive As Boolean
        Public Property ExpirationDate As Date
        Public Property SaleCode As String
        Public Property SaleQuantity As Double
    End Class

End Namespace
