Imports System.IO
Imports LORVAVEX.EVRERA.BusinessLayer

' Plug-in loading.
Public Class CLS_AssemblyManagerTests

    ''' <summary>
    ''' Location of the sample plug-in assembly, used with and without its extension.
    ''' </summary>
    Private ReadOnly PluginPath As String = GetType(SamplePlugin.CLS_PLUGIN).Assembly.Location

    <Fact>
    Public Sub ThePlugInRunsInTheHostDomain()
        Using manager As New CLS_AssemblyManager
            ' The one-argument overload accepts the path without extension and loads the plug-in
            ' into the current domain.
            manager.LoadAssembly(Path.ChangeExtension(PluginPath, Nothing))
            manager.VerifyRequirements()
            Dim result As String = manager.ExecuteOption("K", "P")
            ' The result joins both arguments, the plug-in's folder and the running domain's
            ' friendly name with vertical bars.
            Assert.Equal("K|P|" & Path.GetDirectoryName(PluginPath) & "|" & AppDomain.CurrentDomain.FriendlyName, result)
        End Using
    End Sub

    <Fact>
    Public Sub ThePlugInRunsInItsOwnDomainUntilUnloaded()
        Using manager As New CLS_AssemblyManager
            ' The two-argument overload with an empty first argument loads into a separate domain,
            ' whose name ends the result.
            manager.LoadAssembly("", PluginPath)
            Assert.EndsWith("|SamplePlugin", CStr(manager.ExecuteOption("K", "P")))
            manager.UnloadAssembly()
            Assert.False(manager.AssemblyIsLoaded)
            ' Once unloaded, running an option throws instead of reloading.
            Assert.Throws(Of Exception)(Function() manager.ExecuteOption("K", "P"))
        End Using
    End Sub

    <Fact>
    Public Sub AnAssemblyWithoutThePlugInClassIsRefused()
        Using manager As New CLS_AssemblyManager
            manager.LoadAssembly(GetType(CLS_AssemblyManager).Assembly.Location)
            ' The assembly loads, but VerifyRequirements rejects it and names the missing
            ' CLS_PLUGIN class.
            Dim ex = Assert.Throws(Of Exception)(Sub() manager.VerifyRequirements())
            Assert.Contains("CLS_PLUGIN", ex.Message)
        End Using
        Assert.Throws(Of Exception)(Sub() Call New CLS_AssemblyManager().LoadAssembly(Path.ChangeExtension(PluginPath, ".exe")))
    End Sub

    <Fact>
    Public Sub AFileThatFailsToLoadLeavesNoAssemblyLoaded()
        Dim BadPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".dll")
        ' Text is not a valid assembly; both overloads must fail and leave AssemblyIsLoaded False.
        File.WriteAllText(BadPath, "no es un assembly")
        Using manager As New CLS_AssemblyManager
            Assert.ThrowsAny(Of Exception)(Sub() manager.LoadAssembly(BadPath))
            Assert.False(manager.AssemblyIsLoaded)
            Assert.Throws(Of Exception)(Sub() manager.LoadAssembly("", BadPath))
            Assert.False(manager.AssemblyIsLoaded)
        End Using
        File.Delete(BadPath)
    End Sub

End Class
