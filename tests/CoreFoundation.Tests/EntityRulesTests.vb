Imports LORVAVEX.MINETRA.CoreFoundation.CRM.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

' Entity rules.
Public Class EntityRulesTests

    <Fact>
    Public Sub HotelCompanyCodeIsCheckedAndTextIsTrimmedAndUpperCased()
        Dim company As New CLS_HotelCompanyInfo
        company.CveCia = "ab  "
        ' The value is trimmed and upper-cased: "ab  " becomes "AB".
        Assert.Equal("AB", company.CveCia)
        ' "ABCDE" is refused with an exception, and the earlier value stays.
        Assert.Throws(Of Exception)(Sub() company.CveCia = "ABCDE")
        Assert.Equal("AB", company.CveCia)
        company.CodPos = "  0123456789xyz "
        ' The value is trimmed and cut to 10 characters: "0123456789xyz" keeps "0123456789".
        Assert.Equal("0123456789", company.CodPos)
        company.CodPos = ""
        ' Assigning an empty string leaves the previous code unchanged.
        Assert.Equal("0123456789", company.CodPos)
    End Sub

    <Fact>
    Public Sub RfcLosesDashesAndUnderscores()
        Dim compania As New CLS_CompaniaInfo With {.Rfc = " ABC-010203_XY9 "}
        ' Spaces at both ends are trimmed, and dashes and underscores are removed wherever they
        ' appear.
        Assert.Equal("ABC010203XY9", compania.Rfc)
    End Sub

    <Fact>
    Public Sub RefreshDataTimeStaysWithinADay()
        Dim schedule As New CLS_eSchedulesConfig_Info With {.RefreshDataTime = 2000}
        Dim integrator As New CLS_IntegratorConfig_Info With {.RefreshDataTime = -5}
        ' Values are held between 0 and 1440, the minutes in a day: 2000 becomes 1440 and -5
        ' becomes 0.
        Assert.Equal(1440, schedule.RefreshDataTime)
        Assert.Equal(0, integrator.RefreshDataTime)
    End Sub

End Class
