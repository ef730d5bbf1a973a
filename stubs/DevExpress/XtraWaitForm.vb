' Stand-in for DevExpress.XtraWaitForm and the appearance settings of DevExpress.Utils (the
' DevExpress WinForms suite can't be had here): a wait form, a Windows Forms Form whose caption and
' description a derived form sets, and the panel that shows them, one label above the other.
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.Utils
Public Class AppearanceOptions
    Public Property UseBackColor As Boolean
    Public Property UseFont As Boolean
End Class

Public Class AppearanceObject
    Public Property BackColor As Color
    Public Property Font As Font
    Public ReadOnly Property Options As New AppearanceOptions
End Class
End Namespace

Namespace DevExpress.XtraWaitForm
Public Class WaitForm
    Inherits Form

    Public Overridable Sub SetCaption(ByVal caption As String)
    End Sub

    Public Overridable Sub SetDescription(ByVal description As String)
    End Sub

    Public Overridable Sub ProcessCommand(ByVal cmd As [Enum], ByVal arg As Object)
    End Sub
End Class

''' <summary>
''' The caption and, below it, the description, ImageHorzOffset from the left edge, each in the font
''' of its appearance where that says UseFont. With AutoHeight the panel takes the height of both.
''' </summary>
Public Class ProgressPanel
    Inherits UserControl
    Private ReadOnly lblCaption As New Label With {.AutoSize = True, .BackColor = Color.Transparent}
    Private ReadOnly lblDescription As New Label With {.AutoSize = True, .BackColor = Color.Transparent}

    Public ReadOnly Property Appearance As New AppearanceObject
    Public ReadOnly Property AppearanceCaption As New AppearanceObject
    Public ReadOnly Property AppearanceDescription As New AppearanceObject
    Public Property ImageHorzOffset As Integer
    Public Property AutoHeight As Boolean

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Controls.Add(lblCaption)
        Controls.Add(lblDescription)
    End Sub

    Public Property Caption As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
            PerformLayout()
        End Set
    End Property

    Public Property Description As String
        Get
            Return lblDescription.Text
        End Get
        Set(ByVal value As String)
            lblDescription.Text = value
            PerformLayout()
        End Set
    End Property

    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        If Appearance.Options.UseBackColor Then BackColor = Appearance.BackColor
        If AppearanceCaption.Options.UseFont Then lblCaption.Font = AppearanceCaption.Font
        If AppearanceDescription.Options.UseFont Then lblDescription.Font = AppearanceDescription.Font
        lblCaption.Location = New Point(ImageHorzOffset, 0)
        lblDescription.Location = New Point(ImageHorzOffset, lblCaption.Bottom)
        If AutoHeight Then Height = lblDescription.Bottom
        MyBase.OnLayout(e)
    End Sub
End Class
End Namespace
