Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class ImageResources3

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("My.Resources.Resources", GetType(ImageResources3).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Returns the culture used for all resource lookups of this class.
    '''</summary>
    Friend Shared ReadOnly Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Shared Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapC() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_alerter", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapD() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_arrow", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapE() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_arrow_down", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapF() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_arrow_left", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapG() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_arrow_right", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapH() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_arrow_up", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapI() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_attention", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapJ() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_binoculars", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapK() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_book_open", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_bookmark", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapM() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_briefcase_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapN() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_briefcase_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapO() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_briefcase_edit", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_briefcase_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapQ() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_building_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapDkk() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_building_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapS() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_building_edit", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapT() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_building_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapU() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_calc", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapV() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_calendar", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapW() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_calendar_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapX() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_calendar_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapY() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_calendar_edit", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapZ() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperA() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperB() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperC() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_error", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperD() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_error_shadow", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperE() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_information", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperF() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_information_shadow", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperG() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_ok", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperH() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cd_stop", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperI() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_chart_bar", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperJ() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_chart_curve", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperK() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_chart_organisation", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_chart_pie", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperM() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_cursor_link", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperN() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_default_department", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperO() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_default_department_shadow", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_department", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperQ() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_din_document", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_document", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperS() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_door", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperT() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_door_in", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperU() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_doors", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperV() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_envelope_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperW() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_excel", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperX() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_group", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperY() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_group_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperZ() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_group_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapAa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_group_edit", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapBa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_group_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapCa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_group_link", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapDa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_home", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapEa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_home_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapFa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_information", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapGa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapHa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_menu_angle", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapIa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_menu_angle_in", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapJa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_menus", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapKa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_nature", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapLa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_no", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapMa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_organisation", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapNa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_report_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapOa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_report_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapPa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_report_edit", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapQa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_report_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapRa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_room", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapSa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_rooms", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapTa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_save", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_sector_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapVa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_sector_pie", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapWa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_shield", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapXa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_site", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapYa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_site_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapZa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_site_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperAa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_site_edit", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperBa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_site_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperCa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_sites", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperDa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_sound_none", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperEa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_sound_none_shadow", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperFa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_stage", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperGa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_tag", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperHa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_tag_add", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperIa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_tag_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperJa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_tag_edit", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperKa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_tag_key", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperLa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperMa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_no", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperNa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_no_gray", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperOa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_no_module", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperPa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_o", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperQa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_or", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperRa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_overrule", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperSa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_r", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperTa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_r_not", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperUa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_r_not_gray", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperVa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_r_not_module", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperWa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_valid", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperXa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_valid_not", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperYa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_valid_not_gray", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapUpperZa() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_task_valid_not_module", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapAb() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_thumbnail_file", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapBb() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_thumbnail_file_shadow", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapCb() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_time_save", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapDb() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_timer", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property BitmapEb() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("2853_transfer_company_document", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Class
