Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")>  _
Friend NotInheritable Class ImageResources

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(y.a(1168005281), GetType(ImageResources).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    Friend Shared Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Shared Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function GetImage01() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168005268), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage02() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004978), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage03() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004933), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage04() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004896), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage05() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004872), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage06() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168005077), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage07() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168005055), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage08() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168005019), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage09() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004716), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage10() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004687), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage11() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004631), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage12() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004851), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage13() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004804), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage14() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004771), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage15() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004471), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage16() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004434), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage17() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004410), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage18() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004357), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage19() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004589), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage20() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004552), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage21() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004496), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage22() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004211), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage23() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004187), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage24() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004134), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage25() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004110), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage26() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004329), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage27() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004273), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage28() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004249), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage29() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003950), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage30() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003916), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage31() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003887), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage32() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003849), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage33() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004052), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage34() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168004019), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage35() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003975), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage36() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003685), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage37() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003648), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage38() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003629), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage39() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003831), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage40() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003780), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage41() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003759), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage42() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003442), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage43() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003419), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage44() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003372), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage45() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003582), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage46() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003532), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage47() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003485), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage48() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003174), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage49() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003148), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage50() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003114), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage51() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003312), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage52() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003294), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage53() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003235), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage54() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002932), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage55() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002910), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage56() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002849), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage57() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002828), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage58() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168003028), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage59() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002992), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage60() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002969), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage61() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002682), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage62() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002649), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage63() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002598), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage64() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002568), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage65() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002772), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage66() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002736), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage67() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002713), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage68() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002431), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage69() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002394), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage70() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002361), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage71() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002309), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage72() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002534), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage73() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002508), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage74() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002478), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage75() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002165), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage76() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002130), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage77() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002084), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage78() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002053), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage79() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002275), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage80() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002252), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage81() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002218), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage82() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002187), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage83() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001873), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage84() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001842), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage85() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001816), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage86() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168002041), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage87() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001991), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage88() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001966), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage89() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001650), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage90() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001624), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage91() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001571), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage92() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001545), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage93() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001756), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage94() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001722), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage95() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001677), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage96() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001384), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage97() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001328), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage98() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001302), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage99() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001526), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage100() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001491), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage101() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001470), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage102() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(1168001439), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

End Class
