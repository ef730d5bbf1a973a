Imports GuardataStandIn
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService

' The Guardata client (endpoint from the configuration file) through the Guardata stand-in.
' The runner (xunit -noappdomain) reads only its own configuration file, so the test runs in an
' application domain whose configuration file is this assembly's, as Chk_Net.exe reads its own.
Public Class GuardataServiceTests

    Private Shared Sub InDomainWithConfig(ByVal test As CrossAppDomainDelegate)
        Dim dll = GetType(GuardataServiceTests).Assembly.Location
        Dim setup As New AppDomainSetup With {.ApplicationBase = IO.Path.GetDirectoryName(dll), .ConfigurationFile = dll & ".config"}
        Dim domain = AppDomain.CreateDomain("Guardata", Nothing, setup)
        Try
            domain.DoCallBack(test)
        Finally
            AppDomain.Unload(domain)
        End Try
    End Sub

    <Fact>
    Public Sub SavedContactIsFoundByUserNameAndPurchaseStaysUnpaid()
        InDomainWithConfig(AddressOf SaveGetAndPurchase)
    End Sub

    Private Shared Sub SaveGetAndPurchase()
        Dim client As New ServiceClient()
        Dim servicio As New ServicioGuardata(client.Endpoint.Address.Uri.Port)
        servicio.Start()
        Try
            Dim id = client.SaveContact(New ContactInfo With {.UserName = "ana", .Name = "Ana Ruiz", .Email = "ana@example.com", .Password = "x"})
            Dim user = client.GetUser("ana")
            Assert.Equal(id, user.Id)
            Assert.Equal("Ana Ruiz", user.Name)
            Assert.Equal("ana@example.com", user.Email)
            Assert.False(user.IsActivated)
            Assert.Null(client.GetUser("nadie"))
            Assert.False(client.RegisterGuardataPurchase(id, 7))
        Finally
            client.Abort()
            servicio.Stop()
        End Try
    End Sub

End Class
