Imports System.Globalization
Imports System.Threading

' Look and culture.
Public Class CLS_CustomizationTests

    <Fact>
    Public Sub ApplySetsTheSkinAndTheCultureAndLeavesThemWhenEmpty()
        ' Apply changes the current thread's culture, so it is saved here and restored in the
        ' Finally even when an assertion fails.
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Call New LORVAVEX.CLS_Customization With {.Theme = "Blue", .CultureFormat = "es-MX"}.Apply()
            Assert.Equal("Blue", DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName)
            Assert.Equal("es-MX", Thread.CurrentThread.CurrentCulture.Name)

            ' Empty Theme and CultureFormat keep the skin and culture left by the previous Apply.
            Call New LORVAVEX.CLS_Customization With {.Theme = "", .CultureFormat = ""}.Apply()
            Assert.Equal("Blue", DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName)
            Assert.Equal("es-MX", Thread.CurrentThread.CurrentCulture.Name)

            ' An unknown culture name makes Apply throw CultureNotFoundException.
            Assert.Throws(Of CultureNotFoundException)(Sub() Call New LORVAVEX.CLS_Customization With {.CultureFormat = "xx-Nowhere"}.Apply())
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
