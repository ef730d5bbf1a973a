Imports System.Diagnostics
Imports System.IO
Imports System.Threading

' Chk_Net.exe started as the README starts it (mono, on the display of xvfb-run) reads its
' configuration, records its files in the register and opens its main window.
Public Class StartTests

    Private Shared Function Run(ByVal file As String, ByVal args As String, ByVal folder As String) As Process
        ' Standard output is redirected so that xwininfo's window tree can be read. The working
        ' folder is where the program is expected to write DDLProducts.xml.
        Dim info As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .WorkingDirectory = folder, .RedirectStandardOutput = True}
        Return Process.Start(info)
    End Function

    <Fact>
    Public Sub StartOpensTheMainWindowWithTheRegisterListed()
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim exe = GetType(LORVAVEX.MINETRA.WinForms.Chk_Net.Program).Assembly.Location
        Dim program = Run("mono", """" & exe & """", folder)
        Try
            Dim found = False
            ' Polls up to 60 times, 500 ms apart, which is about 30 seconds, for a window titled
            ' Chk_Net. The loop stops early if the program exits.
            For i = 1 To 60
                Dim windows = Run("xwininfo", "-root -tree", folder)
                found = windows.StandardOutput.ReadToEnd().Contains("""Chk_Net""")
                windows.WaitForExit()
                If found OrElse program.HasExited Then Exit For
                Thread.Sleep(500)
            Next
            Assert.True(found, "no main window")
            ' The register is read only after the window has appeared, so the program has had time
            ' to write it on start.
            Dim register = File.ReadAllText(Path.Combine(folder, "DDLProducts.xml"))
            Assert.Contains("<NameDll>Chk_Net.exe</NameDll>", register)
            Assert.Contains("<NameSatelite>Chk_Net Base</NameSatelite>", register)
        Finally
            ' A program that is still running is killed so that its folder can be deleted.
            If Not program.HasExited Then program.Kill()
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
