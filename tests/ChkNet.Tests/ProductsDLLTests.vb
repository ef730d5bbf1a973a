Imports System.IO
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService

' The module register (DDLProducts.xml in the current folder).
Public Class ProductsDLLTests
    Implements IDisposable

    ''' <summary>
    ''' CLS_ProductsDLL uses a file in the current directory. The constructor therefore switches
    ''' into a new empty folder, and Dispose goes back to the saved directory before deleting that
    ''' folder.
    ''' </summary>
    Private ReadOnly previous As String = Environment.CurrentDirectory
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = previous
        Directory.Delete(folder, True)
    End Sub

    Private Shared Function Archivos(ParamArray nombres As String()) As CLS_ArchivoInfo()
        Return nombres.Select(Function(n) New CLS_ArchivoInfo With {.Nombre = n, .Version = "1.0"}).ToArray()
    End Function

    Private Shared Function Filas() As String()
        ' Flattens each register row into "module/version/dll" so whole registers can be compared
        ' as strings.
        Return CLS_ProductsDLL.LoadXML().Select(Function(r) r.NameSatelite & "/" & r.VersionSatelite & "/" & r.NameDll).ToArray()
    End Function

    <Fact>
    Public Sub AddFilesReplacesAModulesRowsKeepsTheOthersAndAnEmptyListDropsIt()
        ' When no register file exists, LoadXML returns Nothing rather than an empty list.
        Assert.Null(CLS_ProductsDLL.LoadXML())
        CLS_ProductsDLL.AddFiles("Nomina", "1", Archivos("a.dll", "b.dll"))
        CLS_ProductsDLL.AddFiles("Bancos", "2", Archivos("c.dll"))
        CLS_ProductsDLL.AddFiles("Nomina", "3", Archivos("d.dll"))
        ' Adding Nomina again replaced both of its earlier rows, a.dll and b.dll, with d.dll at
        ' version 3, and left the Bancos row untouched.
        Assert.Equal({"Bancos/2/c.dll", "Nomina/3/d.dll"}, Filas())

        ' An empty file list removes every row of the module.
        CLS_ProductsDLL.AddFiles("Nomina", "4", Archivos())
        Assert.Equal({"Bancos/2/c.dll"}, Filas())

        ' A register that can't be read is reported, not passed over.
        File.WriteAllText(CLS_ProductsDLL.filename, "no es xml")
        Assert.ThrowsAny(Of Exception)(Sub() CLS_ProductsDLL.AddFiles("Nomina", "5", Archivos("e.dll")))
    End Sub

    <Fact>
    Public Sub SaveCurrentDLLsRebuildsTheBaseRowsFromTheStartFolder()
        CLS_ProductsDLL.AddFiles("Chk_Net Base", "0", Archivos("viejo.dll"))
        CLS_ProductsDLL.AddFiles("Bancos", "2", Archivos("c.dll"))
        ' SaveCurrentDLLs replaces the Chk_Net Base rows with one row per file in
        ' Application.StartupPath. That drops viejo.dll, while the rows of other modules stay.
        CLS_ProductsDLL.SaveCurrentDLLs()

        Dim rows = CLS_ProductsDLL.LoadXML()
        Dim files = New DirectoryInfo(Application.StartupPath).GetFiles().Select(Function(f) f.Name)
        Assert.Equal(files.OrderBy(Function(n) n), rows.Where(Function(r) r.NameSatelite = "Chk_Net Base").Select(Function(r) r.NameDll).OrderBy(Function(n) n))
        Assert.Contains("Bancos/2/c.dll", Filas())
        Assert.DoesNotContain(rows, Function(r) r.NameDll = "viejo.dll")
    End Sub

End Class
