' Links CompanyId to HotelId with a CompanyCode; none of the properties are checked, and
' CompanyCode is Nothing until set.
Namespace CRM.EntityObjects
Public Class CLS_HotelCompanyRelationInfo
    Public Property Id As Long
    Public Property CompanyId As Long
    Public Property HotelId As Integer
    Public Property CompanyCode As String
End Class
End Namespace
