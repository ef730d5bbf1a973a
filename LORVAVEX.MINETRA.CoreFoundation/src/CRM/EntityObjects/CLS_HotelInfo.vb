' Describes a hotel and its connection details. Every string property starts as String.Empty, so
' readers need no Nothing checks, while Port starts at zero and StatType starts as the character
' F.
Namespace CRM.EntityObjects

    Public Class CLS_HotelInfo
        Public Sub New()
        End Sub
        Public Property Id As Long
        Public Property Code As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property Server As String = String.Empty
        Public Property Port As Integer
        Public Property StatType As Char = "F"c
        Public Property ConnectionStatus As String = String.Empty
        Public Property EmailHotelAdministrator As String = String.Empty
    End Class

End Namespace
