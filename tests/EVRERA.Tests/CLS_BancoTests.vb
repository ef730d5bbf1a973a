Imports LORVAVEX.EVRERA.BusinessLayer

' Bank helpers.
Public Class CLS_BancoTests

    <Fact>
    Public Sub ClabeCheckDigitIsVerified()
        Dim banco As New CLS_Banco
        ' The two numbers differ only in the last digit, the check digit, so only the first
        ' passes.
        Assert.True(banco.EsDigitoVerificadorClabeCorrecto("032180000118359719".ToCharArray))
        Assert.False(banco.EsDigitoVerificadorClabeCorrecto("032180000118359718".ToCharArray))
        ' Returns the check digit computed from the number, 8 here, which matches its last
        ' character.
        Assert.Equal(8, banco.DigitoVerificadorClabeRGSP("014027000005555558".ToCharArray))
        ' A short input throws ArgumentException instead of returning False.
        Assert.Throws(Of ArgumentException)(Function() banco.EsDigitoVerificadorClabeCorrecto("0321800001".ToCharArray))
    End Sub

    <Fact>
    Public Sub HideCreditCardDigitsKeepsTheLastFour()
        Dim banco As New CLS_Banco
        ' Every character except the last four becomes an asterisk; an input of fewer than four
        ' characters is returned unchanged.
        Assert.Equal("************5678", banco.HideCreditCardDigits("1234567812345678"))
        Assert.Equal("123", banco.HideCreditCardDigits("123"))
    End Sub

End Class
