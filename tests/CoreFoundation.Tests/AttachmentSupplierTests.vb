Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks

' Record and field attachments (FileAttach, FileFieldAttach) and the suppliers' book
' eSupplier with its default subset and integrator, through the SQL Server stand-in and files the
' tests write.
Public Class AttachmentSupplierTests

    ''' <summary>
    ''' Each test instance writes its source files to its own folder under the temp path.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "adjuntos" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        IO.Directory.CreateDirectory(Folder)
    End Sub

    Private Function WriteFile(ByVal Name As String, ByVal Size As Integer) As String
        Dim Data(Size - 1) As Byte
        ' Random content makes the byte-for-byte comparisons after download and read meaningful.
        Call New Random().NextBytes(Data)
        Dim Path As String = IO.Path.Combine(Folder, Name)
        IO.File.WriteAllBytes(Path, Data)
        Return Path
    End Function

    <Fact>
    Public Sub RecordFileIsUploadedDownloadedFoundAndDeleted()
        Dim Attach As New CLS_FileAttach()
        ' A random IdSec keeps this test's attachments apart from any left in the shared database
        ' by earlier runs.
        Dim IdSec As Integer = New Random().Next(1, Integer.MaxValue)
        Dim Source As String = WriteFile("contrato.pdf", 5000)
        Dim Id As Integer = Attach.UploadFileData(New CLS_FileAttachInfo With {.ProgramSec = "Pruebas", .IdSec = IdSec}, Source)

        Dim Found As List(Of CLS_FileAttachInfo) = Attach.FindBy(New CLS_FileAttachInfo With {.ProgramSec = "Pruebas", .IdSec = IdSec}, False)
        ' UploadFileData returned the new attachment's Id, and FindBy must return that attachment
        ' alone.
        Assert.Equal(Id, Found.Single().Id)
        ' The content type is stored as the source file's extension, here ".pdf".
        Assert.Equal(".pdf", Found(0).ContentType)
        Dim Target As String = IO.Path.Combine(Folder, "descarga")
        ' DownloadFileData writes the stored bytes under Target and returns the path of the file
        ' it wrote.
        Dim Downloaded As String = Attach.DownloadFileData(Attach.GetFileAttach("Pruebas", IdSec, False), Target)
        Assert.Equal(IO.File.ReadAllBytes(Source), IO.File.ReadAllBytes(Downloaded))
        ' A file on disk of another length than the stored one is written again.
        IO.File.WriteAllBytes(Downloaded, {1, 2, 3})
        ' The 3-byte file differs in length from the 5000 bytes stored, so this download must
        ' replace it with the stored content.
        Attach.DownloadFileData(Attach.GetFileAttach("Pruebas", IdSec, False), Target)
        Assert.Equal(IO.File.ReadAllBytes(Source), IO.File.ReadAllBytes(Downloaded))

        Attach.Delete(Id)
        Assert.Empty(Attach.FindBy(New CLS_FileAttachInfo With {.ProgramSec = "Pruebas", .IdSec = IdSec}, False))
    End Sub

    <Fact>
    Public Sub RecordFileOverTheSizeLimitIsRefused()
        Dim Attach As New CLS_FileAttach()
        Dim IdSec As Integer = New Random().Next(1, Integer.MaxValue)
        ' 10485761 bytes is one more than 10 × 1024 × 1024.
        Dim Big As String = WriteFile("grande.bin", 10485761)
        Dim Refused As Exception = Assert.ThrowsAny(Of Exception)(Sub() Attach.UploadFileData(New CLS_FileAttachInfo With {.ProgramSec = "Pruebas", .IdSec = IdSec}, Big))
        Assert.Equal("Archivo supera el tamaño máximo permitido.", Refused.Message)
        ' The oversized file is refused before anything is stored, so FindBy finds no attachment
        ' for this IdSec.
        Assert.Empty(Attach.FindBy(New CLS_FileAttachInfo With {.ProgramSec = "Pruebas", .IdSec = IdSec}, False))
    End Sub

    <Fact>
    Public Sub FieldFileIsSavedReadAndRemovedByAnEmptyPath()
        Dim Attachments As New CLS_FileFieldAttachmentBAL()
        Dim RowId As Integer = New Random().Next(1, Integer.MaxValue)
        Dim Source As String = WriteFile("foto.png", 300)
        ' The file is keyed by book 7, section "E", the random row and the field name. The name
        ' stored is the source's file name without its folder.
        Assert.True(Attachments.UploadFile(7, "E", RowId, "Foto", "ABC", Source))
        Assert.Equal("foto.png", Attachments.GetFileName(7, "E", RowId, "Foto"))
        Assert.Equal(IO.File.ReadAllBytes(Source), Attachments.GetFileData(7, "E", RowId, "Foto"))

        ' Uploading with an empty path removes the field's file.
        Assert.True(Attachments.UploadFile(7, "E", RowId, "Foto", "ABC", ""))
        Assert.Equal(String.Empty, Attachments.GetFileName(7, "E", RowId, "Foto"))
        ' After that removal the name reads back as an empty string, while the data reads back as
        ' Nothing.
        Assert.Null(Attachments.GetFileData(7, "E", RowId, "Foto"))
    End Sub

    <Fact>
    Public Sub FieldFileSavedAgainReplacesItAndAnIncompleteOneIsRefused()
        Dim Attachments As New CLS_FileFieldAttachmentBAL()
        Dim RowId As Integer = New Random().Next(1, Integer.MaxValue)
        Dim Info As New CLS_FileFieldAttachInfo With {.BookId = 7, .SectionType = "E", .RowId = RowId, .FieldName = "Acta", .UserInitials = "ABC",
            .FileName = "a.txt", .ContentType = ".txt", .FileData = {1, 2}, .FileSize = 2, .UploadDate = Now}
        Attachments.Save(Info)
        Attachments.Save(New CLS_FileFieldAttachInfo With {.BookId = 7, .SectionType = "E", .RowId = RowId, .FieldName = "Acta", .UserInitials = "ABC",
            .FileName = "b.txt", .ContentType = ".txt", .FileData = {3, 4, 5}, .FileSize = 3, .UploadDate = Now})
        ' A second Save for the same book, section, row and field replaces the first. The name
        ' read back is b.txt, and DeleteFile then removes exactly one row.
        Assert.Equal("b.txt", Attachments.GetFileName(7, "E", RowId, "Acta"))
        Assert.Equal(1, Attachments.DeleteFile(7, "E", RowId, "Acta"))

        Info.UserInitials = ""
        ' With empty UserInitials, Save throws a message built from two localized strings.
        Dim Refused As Exception = Assert.ThrowsAny(Of Exception)(Sub() Attachments.Save(Info))
        Assert.Equal(String.Format(MsgLocalizedError.CLS_FileAttachmentBAL_006, MsgLocalizedError.CLS_FileAttachmentBAL_016), Refused.Message)
        ' The refused Save stored nothing; the earlier file had already been deleted.
        Assert.Equal(String.Empty, Attachments.GetFileName(7, "E", RowId, "Acta"))
        ' Row 0 with an empty path is refused too.
        Assert.ThrowsAny(Of Exception)(Sub() Attachments.UploadFile(7, "E", 0, "Acta", "ABC", ""))
    End Sub

    <Fact>
    Public Sub SupplierIsSavedFoundByRfcAndListed()
        Dim Suppliers As New CLS_SupplierBAL()
        ' An uppercased random RFC makes each run's supplier unique.
        Dim Rfc As String = "PRV" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
        Dim Id As Integer = Suppliers.Save(New CLS_SupplierInfo With {.RFC = Rfc, .RazonSocial = "Papelera del Norte", .IsActive = True, .DiasCredito = 30,
                                                                    .RFCType = CLS_ClientInfo.eRFCType.Foreigner, .EmpresaPadre = 4})
        Dim Found As CLS_SupplierInfo = Suppliers.GetEntityObjectByRfc(Rfc)
        Assert.Equal(Id, Found.Id)
        Assert.Equal("Papelera del Norte", Found.RazonSocial)
        Assert.True(Found.IsActive)
        Assert.Equal(30, Found.DiasCredito)
        Assert.Equal(CLS_ClientInfo.eRFCType.Foreigner, Found.RFCType)
        Assert.Equal(4, Found.EmpresaPadre)
        Assert.Contains(Suppliers.GetSuppliers(), Function(s) s.Id = Id)
        ' FindBy also works inside a caller's transaction: the test opens its own connection and
        ' transaction, wraps them, and commits once the lookup is done.
        Using Connection As New SqlClient.SqlConnection(LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            Connection.Open()
            Dim Transaction As New eBOOK.DataLayer.CLS_SqlCommandWithTransaction(Connection.BeginTransaction())
            Assert.Equal(Id, Suppliers.FindBy(New CLS_SupplierInfo With {.RFC = Rfc}, Transaction).Single().Id)
            Transaction.Transaction.Commit()
        End Using

        Suppliers.UpdateObservacion(Id, "Entrega los lunes")
        Found.RazonSocial = "Papelera del Sur"
        ' Saving a supplier that already has an Id updates it, and GetSupplier then reads the new
        ' RazonSocial.
        Suppliers.Save(Found)
        Assert.Equal("Papelera del Sur", Suppliers.GetSupplier(Id).RazonSocial)
        ' An RFC with no supplier returns Nothing.
        Assert.Null(Suppliers.GetEntityObjectByRfc(Rfc & "X"))
    End Sub

    <Fact>
    Public Sub DefaultSubsetAndIntegratorWithItsUsersTabAreCreatedOnce()
        ' Registers the book that the integrator's users tab points to, as the tab assertions
        ' below check.
        Call New eBOOK.DataLayer.CLS_Conf_Bloq().Insert(New CLS_BookInfo With {.Name = "t_SA_ADM_0011", .Description = "Usuarios de proveedores"})
        Dim Suppliers As New CLS_SupplierBAL()
        Dim Integrator As InternalBooks.CLS_IntegradorConfigInfo = Suppliers.GetOrCreateDefaultIntegrador()
        Assert.True(Integrator.Id > 0)
        ' A second call returns the integrator created by the first.
        Assert.Equal(Integrator.Id, Suppliers.GetOrCreateDefaultIntegrador().Id)
        Dim Subset As InternalBooks.CLS_SubsetInfo = Suppliers.GetOrCreateDefaultSubset()
        ' The subset works the same way: the second call returns the existing subset.
        Assert.Equal(Subset.Id, Suppliers.GetOrCreateDefaultSubset().Id)
        ' The subset's source is the suppliers' book, identified by its id.
        Assert.Equal(New CLS_Book().GetId(CLS_SupplierBAL.BookName), Subset.SourceId)

        Dim Stored = New CLS_IntegratorConfig_DAL().GetIntegratorConfig(CLS_SupplierBAL.m_DefaultIntegradorCode)
        Assert.Equal(CLS_SupplierBAL.BookName, Stored.BookName)
        Assert.True(Stored.UseSchedule)
        ' The stored integrator has the schedule on and exactly one subset, the default one.
        Assert.Equal(CLS_SupplierBAL.m_DefaultSubsetCode, Stored.Subsets.Single().SubsetKey)
        Dim Tab = Stored.Pages.Single()
        Assert.Equal("t_SA_ADM_0011", Tab.BookName)
        ' It also has one tab, on the users book, with a Detail relation linked through the
        ' Proveedor field.
        Assert.Equal(CInt(InternalBooks.CLS_IntegradorPestanasInfo.eRelationType.Detail), CInt(Tab.RelationType))
        Assert.Equal("Proveedor", Tab.FieldsRelations.Single().FieldName)
    End Sub

End Class
