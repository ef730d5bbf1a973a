Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

''' <summary>
''' Start of Chk_Net: reads the system's configuration file into [GLOBAL].CONFIG, whose system
''' database is also the corporate one ([GLOBAL].CONFIG_CORP), applies the look and culture, records
''' the program's own files in the module register and opens the main window.
''' </summary>
Public Module Program

    <STAThread>
    Public Sub Main()
        [GLOBAL].CONFIG = New CLS_Config99(My.Settings.SystemName)
        [GLOBAL].CONFIG.Read()
        [GLOBAL].CONFIG_CORP = New CLS_ConfigCorp With {.DbMinetraConnectionString = [GLOBAL].CONFIG.SystemConnectionString}
        Dim customization As New Global.LORVAVEX.CLS_Customization()
        customization.Apply()
        CLS_ProductsDLL.SaveCurrentDLLs()
        Application.EnableVisualStyles()
        Application.Run(New frmChkNet())
    End Sub

End Module
