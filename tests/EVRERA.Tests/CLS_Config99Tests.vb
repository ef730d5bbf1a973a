Imports System.IO
Imports LORVAVEX.EVRERA.BusinessLayer

' Configuration file.
Public Class CLS_Config99Tests

    ''' <summary>
    ''' A new temporary folder for each test instance.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    <Fact>
    Public Sub SaveWritesTheFileThatANewInstanceReadsBack()
        Directory.CreateDirectory(Folder)
        Dim config As New CLS_Config99("Sistema", Folder)
        config.Read()
        ' Reading from an empty folder leaves a Sistema.xml whose text is Base64.
        Assert.True(LORVAVEX.EVRERA.Funciones.IsBase64String(File.ReadAllText(Path.Combine(Folder, "Sistema.xml"))))
        config.ServerWelravia = "127.0.0.1,1434"
        config.Server = "127.0.0.1,1433"
        config.Username = "sa"
        config.Password = "clave"
        config.DbSystem = "MINETRA"
        config.DbPass = "PASS"
        config.LicenseSerial = "SERIE-1"
        config.LicenseServer = "licencias"
        config.Save()

        Dim read As New CLS_Config99("Sistema", Folder)
        read.Read()
        Assert.Equal("127.0.0.1,1433", read.Server)
        Assert.Equal("127.0.0.1,1434", read.ServerWelravia)
        Assert.Equal("SERIE-1", read.LicenseSerial)
        ' A new instance reads back what Save wrote; the system connection string is built from
        ' Server, Username, Password and DbSystem.
        Assert.Equal("Server=127.0.0.1,1433;User ID=sa;Password=clave;Database=MINETRA", read.SystemConnectionString)
        Assert.Equal(config.PassConnectionString, read.PassConnectionString)
        Assert.Equal(config.LicenseConnectionString, read.LicenseConnectionString)
        ' Copy keeps the connection settings.
        Assert.Equal(read.SystemConnectionString, read.Copy().SystemConnectionString)
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub TheSecondaryServerCopiesTheMainOneWhileBlank()
        Dim config As New CLS_Config99("Sistema", Folder)
        config.Username = "sa"
        config.Server = "SQL1"
        config.DbPass = "PASS"
        ' While blank, ServerPassword reports Server; the pass connection string uses DbPass as
        ' the database and an empty password.
        Assert.Equal("SQL1", config.ServerPassword)
        Assert.Equal("Server=SQL1;User ID=sa;Password=;Database=PASS", config.PassConnectionString)

        config.ServerPassword = "SQL2"
        config.Server = "SQL3"
        ' Once set, ServerPassword no longer follows later changes to Server.
        Assert.Equal("SQL2", config.ServerPassword)
    End Sub

    <Fact>
    Public Sub WithoutAUserTheConnectionStringIsTrusted()
        Dim config As New CLS_Config99("Sistema", Folder)
        config.Server = "SQL1"
        config.DbSystem = "MINETRA"
        ' With no user name the string uses integrated security, with the database listed first.
        Assert.Equal("Database=MINETRA;Server=SQL1;Integrated Security=SSPI", config.SystemConnectionString)
    End Sub

End Class
