Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

''' <summary>
''' Main window: the module register (CLS_ProductsDLL), the licence check of the configured serial
''' through the licence service, and the look-up of a Guardata user. Each answer, or the refusal,
''' is shown in the text box below.
''' </summary>
Public Class frmChkNet
    Inherits Form

    Friend WithEvents lsvModules As New ListView()
    Friend WithEvents btnLicense As New Button()
    Friend WithEvents btnUser As New Button()
    Friend txtUser As New TextBox()
    Friend txtResult As New TextBox()

    Public Sub New()
        InitializeComponent()
        ' The list is filled once, here, from the register that Main wrote just before it created
        ' this window.
        LoadModules()
    End Sub

#Region " Controles "
    Private Sub InitializeComponent()
        Text = "Chk_Net"
        ClientSize = New Size(640, 440)
        lsvModules.View = View.Details
        lsvModules.FullRowSelect = True
        lsvModules.SetBounds(8, 8, 624, 240)
        lsvModules.Columns.Add("Módulo", 150)
        lsvModules.Columns.Add("Versión", 90)
        lsvModules.Columns.Add("Archivo", 270)
        lsvModules.Columns.Add("Versión archivo", 90)
        btnLicense.Text = "Verificar licencia " & [GLOBAL].CONFIG?.LicenseSerial
        btnLicense.SetBounds(8, 256, 300, 26)
        txtUser.SetBounds(316, 258, 150, 24)
        btnUser.Text = "Buscar usuario Guardata"
        btnUser.SetBounds(472, 256, 160, 26)
        txtResult.Multiline = True
        txtResult.ReadOnly = True
        txtResult.ScrollBars = ScrollBars.Vertical
        txtResult.SetBounds(8, 290, 624, 142)
        Controls.AddRange(New Control() {lsvModules, btnLicense, txtUser, btnUser, txtResult})
    End Sub
#End Region

    ''' <summary>
    ''' One row per module and file of the register; no register file gives an empty list.
    ''' </summary>
    Private Sub LoadModules()
        ' Clearing first keeps a repeated call from doubling the rows.
        lsvModules.Items.Clear()
        Dim modules = CLS_ProductsDLL.LoadXML()
        If modules Is Nothing Then Return
        For Each row In modules
            ' The four values follow the column order set in InitializeComponent: module, version,
            ' file, file version.
            lsvModules.Items.Add(New ListViewItem(New String() {row.NameSatelite, row.VersionSatelite, row.NameDll, row.VersionDll}))
        Next
    End Sub

    Private Sub btnLicense_Click(sender As Object, e As EventArgs) Handles btnLicense.Click
        ' The serial is read before the Try so that the refusal message can still name it.
        Dim serial As String = [GLOBAL].CONFIG.LicenseSerial
        Try
            Using service As New LicenseService2012.Service()
                Dim expiration As String = service.VerifyLicenseExpiration(serial)
                ' Any exception from either call, or from building the text, lands in the Catch
                ' and replaces the whole result with the refusal.
                Dim license = service.GetLicense(serial)
                txtResult.Text = String.Format("Licencia {0}: vence {1}, estado {2}, tipo {3}.", serial, expiration, license.Status, license.LicenseType)
            End Using
        Catch ex As Exception
            txtResult.Text = String.Format("Licencia {0} rechazada: {1}", serial, ex.Message)
        End Try
    End Sub

    Private Sub btnUser_Click(sender As Object, e As EventArgs) Handles btnUser.Click
        ' The client is created outside the Try so that the Catch can still reach it and abort it.
        Dim client As New GuardataService.ServiceClient()
        Try
            Dim user = client.GetUser(txtUser.Text)
            If user Is Nothing Then
                txtResult.Text = "El usuario " & txtUser.Text & " no existe en Guardata."
            Else
                txtResult.Text = String.Format("Usuario {0} ({1}): {2}, {3}, activado: {4}.", user.UserName, user.Id, user.Name, user.Email, user.IsActivated)
            End If
            ' Close runs only after success. A failed call goes to Abort instead, since Close can
            ' itself throw on a channel left faulted.
            client.Close()
        Catch ex As Exception
            client.Abort()
            txtResult.Text = "Guardata: " & ex.Message
        End Try
    End Sub

End Class
