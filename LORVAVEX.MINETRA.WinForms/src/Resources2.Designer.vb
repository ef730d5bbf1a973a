Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module Resources2

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(y.a(1168001125), GetType(Resources2).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Returns the culture used for all resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource1() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001128), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource2() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001088), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource3() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001096), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource4() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001073), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource5() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001081), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized string.
    '''</summary>
    Friend Function GetStringResource1() As String
        Return GetResourceManager().GetString(y.a(1168001065), resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource6() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001028), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource7() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001270), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource8() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001260), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource9() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001244), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource10() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001231), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource11() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001214), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource12() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168092526), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource13() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001173), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource14() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001156), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource15() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001163), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource16() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000891), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Byte[].
    '''</summary>
    Friend Function GetBinaryResource1() As Byte()
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000851), resourceCulture)
        Return CType(obj, Byte())
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Byte[].
    '''</summary>
    Friend Function GetBinaryResource2() As Byte()
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000828), resourceCulture)
        Return CType(obj, Byte())
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Byte[].
    '''</summary>
    Friend Function GetBinaryResource3() As Byte()
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000796), resourceCulture)
        Return CType(obj, Byte())
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Byte[].
    '''</summary>
    Friend Function GetBinaryResource4() As Byte()
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001021), resourceCulture)
        Return CType(obj, Byte())
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Byte[].
    '''</summary>
    Friend Function GetBinaryResource5() As Byte()
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000982), resourceCulture)
        Return CType(obj, Byte())
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource17() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000949), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource18() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000936), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource19() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000900), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource20() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000625), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource21() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000621), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource22() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000595), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource23() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000587), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource24() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000544), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource25() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000534), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized string.
    '''</summary>
    Friend Function GetStringResource2() As String
        Return GetResourceManager().GetString(y.a(1168000512), resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource26() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000755), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource27() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000739), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource28() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000724), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource29() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000733), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource30() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000710), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource31() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000719), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource32() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000688), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource33() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000697), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource34() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000674), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource35() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000683), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource36() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000652), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource37() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000352), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource38() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000339), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource39() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000326), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource40() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000329), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource41() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000295), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource42() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000280), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource43() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000496), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource44() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000485), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource45() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168014855), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource46() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000491), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource47() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000454), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource48() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000434), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource49() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000416), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource50() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000427), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource51() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000391), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource52() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000126), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource53() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000099), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource54() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000081), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource55() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000077), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource56() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000057), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource57() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000018), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource58() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000245), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource59() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000230), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource60() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000210), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource61() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000192), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource62() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000177), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource63() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000166), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource64() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000151), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource65() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000132), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource66() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168000137), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource67() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999846), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource68() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999825), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource69() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999822), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource70() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999776), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource71() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999771), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource72() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999991), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource73() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999957), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource74() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999946), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource75() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999929), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource76() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999915), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource77() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999877), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource78() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999883), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource79() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999588), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource80() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1167999568), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
End Module
