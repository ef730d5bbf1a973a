Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.DataLayer

' The satellite programs' licences (CHK_NET.DataLayer.CLS_SatelliteDAL) on the SQL Server stand-in.
Public Class SatelliteTests

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
    End Sub

    Private Shared Function NewCode() As String
        ' "S" plus 12 hex digits gives a 13-character code, unique for each call.
        Return "S" & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    <Fact>
    Public Sub RegistersReadsGivesASerialKeyAndUnregisters()
        Dim satellites As New CLS_SatelliteDAL
        Dim code As String = NewCode()
        Assert.True(satellites.RegisterSatellite(code, "5.1"))

        Dim found = satellites.GetSatellite(code)
        Assert.Equal("5.1", found.Version)
        Assert.True(found.IsActive)
        Assert.True(found.LicenseEnabled)
        Assert.Equal("", found.SerialKey)
        ' A new registration has no serial key and expires one month from today; only the date
        ' part is compared.
        Assert.Equal(Today.AddMonths(1), found.ExpirationDate.Date)

        Assert.True(satellites.RegisterSatelliteSerialKey(code, "CLAVE-" & code))
        found = satellites.GetSatellite(code)
        Assert.Equal("CLAVE-" & code, found.SerialKey)
        ' Registering a serial key moves the expiration to 2999-12-12.
        Assert.Equal(New Date(2999, 12, 12), found.ExpirationDate)
        Assert.Contains(satellites.GetSatellites(), Function(s) s.ProgramCode = code)

        Assert.True(satellites.UnRegisterSatellite(code))
        ' After unregistering, the lookup returns Nothing.
        Assert.Null(satellites.GetSatellite(code))
    End Sub

    <Fact>
    Public Sub UpdateWritesTheVerificationDateAndTheLicenceFlag()
        Dim satellites As New CLS_SatelliteDAL
        Dim code As String = NewCode()
        satellites.RegisterSatellite(code, "5.1")
        Dim verified As New Date(2026, 3, 4, 5, 6, 7)

        ' UpdateSatellite returns the number of rows it changed, which is 1 for the registered
        ' code.
        Assert.Equal(1, satellites.UpdateSatellite(code, New Date(2027, 1, 2), verified, False))
        Dim found = satellites.GetSatellite(code)
        Assert.Equal(New Date(2027, 1, 2), found.ExpirationDate)
        Assert.Equal(verified, found.VerificationDate)
        Assert.False(found.LicenseEnabled)
        ' An unknown code changes nothing, so the call returns 0.
        Assert.Equal(0, satellites.UpdateSatellite(NewCode(), Today, Today, True))
    End Sub

    <Fact>
    Public Sub ACodeAndASerialKeyAreRequired()
        Dim satellites As New CLS_SatelliteDAL
        Assert.Equal("PROGRAM CODE IS REQUIRED", Assert.Throws(Of Exception)(Function() satellites.RegisterSatellite("", "5.1")).Message)
        Assert.Equal("SERIAL KEY IS REQUIRED", Assert.Throws(Of Exception)(Function() satellites.RegisterSatelliteSerialKey(NewCode(), "")).Message)
    End Sub

End Class
