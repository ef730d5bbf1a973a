Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports DAL = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

' C18 virtual books (CLS_BookVirtual) over a table of the SQL Server stand-in and over an MS Access file
' read through MDBTools' ODBC driver; C23 a dBase file read through CLS_DBF_INTERFACE.
Public Class VirtualBookTests

    Private ReadOnly Data As New CLS_BaseDataObject()

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        Data.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
    End Sub

    ''' <summary>
    ''' A virtual book of a key column CLAVE and the imported NOMBRE and IMPORTE, over these source columns.
    ''' </summary>
    Private Shared Function NewVirtualBook(ByVal Key As String, ByVal Name As String, ByVal Amount As String) As CLS_BookVirtual
        Dim Book As New CLS_BookVirtual With {.BookName = "VIRTUAL" & Guid.NewGuid().ToString("N").Substring(0, 12)}
        Book.FieldConfigurations.Add(New CLS_VirtualBookField With {.ColumnName = "CLAVE", .OriginalColumn = Key, .ColumnType = CLS_Template_Fields.eFieldTypes.Clave, .IsKeyColumn = True, .IncludeColumn = True})
        Book.FieldConfigurations.Add(New CLS_VirtualBookField With {.ColumnName = "NOMBRE", .OriginalColumn = Name, .ColumnType = CLS_Template_Fields.eFieldTypes.Texto, .IncludeColumn = True})
        Book.FieldConfigurations.Add(New CLS_VirtualBookField With {.ColumnName = "IMPORTE", .OriginalColumn = Amount, .ColumnType = CLS_Template_Fields.eFieldTypes.Numero, .IncludeColumn = True})
        Return Book
    End Function

    Private Function Rows(ByVal BookId As Integer) As DataRow()
        Return Data.ExecuteDatatable("SELECT CLAVE, NOMBRE, IMPORTE, Numbered FROM BOOK_H_" & BookId & " ORDER BY Numbered", Nothing, Nothing).Rows.Cast(Of DataRow).ToArray()
    End Function

    <Fact>
    Public Sub VirtualBookOverSqlTableIsRefreshedThroughItsProcedure()
        Dim Source As String = "VSRC_" & Guid.NewGuid().ToString("N")
        Data.ExecuteNonQuery("CREATE TABLE " & Source & " (Clave NVARCHAR(20), Nombre NVARCHAR(50), Importe INT)", Nothing, Nothing)
        Data.ExecuteNonQuery("INSERT INTO " & Source & " (Clave, Nombre, Importe) VALUES ('B', 'Dos', 2), ('A', 'Uno', 1)", Nothing, Nothing)
        Dim Book As CLS_BookVirtual = NewVirtualBook("Clave", "Nombre", "Importe")
        Book.TableSchema = "dbo"
        Book.TableName = Source
        Dim Id As Integer = Book.Save()

        Assert.Equal(2, CLS_BookVirtual.UpdateVirtualBook(Id))
        Data.ExecuteNonQuery("UPDATE " & Source & " SET Nombre = 'Dos bis' WHERE Clave = 'B'; INSERT INTO " & Source & " (Clave, Nombre, Importe) VALUES ('C', 'Tres', 3)", Nothing, Nothing)
        Assert.Equal(1, CLS_BookVirtual.UpdateVirtualBook(Id))

        Dim Refreshed As DataRow() = Rows(Id)
        Assert.Equal({"A", "B", "C"}, Refreshed.Select(Function(Row) Row("CLAVE").ToString()))
        Assert.Equal({1, 2, 3}, Refreshed.Select(Function(Row) CInt(Row("Numbered"))))
        Assert.Equal("Dos bis", Refreshed(1)("NOMBRE"))
        Assert.Equal(3.0, CDbl(Refreshed(2)("IMPORTE")))
        Assert.Equal(4, New DAL.CLS_Conf_Bloq().GetBook(Id).ActualFolio)
    End Sub

    <Fact>
    Public Sub OnlyALoadedVirtualBookWithKeyColumnsIsRefreshed()
        Dim Plain As Integer = New DAL.CLS_Conf_Bloq().Insert(New CLS_BookInfo With {.Name = "LIBRO" & Guid.NewGuid().ToString("N").Substring(0, 12)})
        Dim Refused As Exception = Assert.ThrowsAny(Of Exception)(Function() CLS_BookVirtual.UpdateVirtualBook(Plain))
        Assert.StartsWith("CantUpdateVirtualBook", Refused.Message)
        Assert.ThrowsAny(Of Exception)(Function() New CLS_BookVirtual(-1))
    End Sub

    <Fact>
    Public Sub DbfFileIsReadIntoADataTable()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        ' dBase III: 32-byte header, one 32-byte descriptor per field, 0x0D, then the records (a flag byte
        ' and the fields' text), the second record deleted.
        Dim File As New List(Of Byte) From {3, 124, 12, 15, 3, 0, 0, 0, 129, 0, 23, 0}
        File.AddRange(New Byte(19) {})
        For Each Field In {Tuple.Create("NOMBRE", "C"c, 8, 0), Tuple.Create("IMPORTE", "N"c, 6, 2), Tuple.Create("FECHA", "D"c, 8, 0)}
            Dim Descriptor(31) As Byte
            Text.Encoding.ASCII.GetBytes(Field.Item1).CopyTo(Descriptor, 0)
            Descriptor(11) = CByte(AscW(Field.Item2)) : Descriptor(16) = CByte(Field.Item3) : Descriptor(17) = CByte(Field.Item4)
            File.AddRange(Descriptor)
        Next
        File.Add(&HD)
        File.AddRange(Text.Encoding.GetEncoding(1252).GetBytes(" Peña     12.5020240131*Borrado   1.0020240101 Ruiz     -3.00        "))
        File.Add(&H1A)
        IO.File.WriteAllBytes(IO.Path.Combine(Folder, "CLIENTES.DBF"), File.ToArray())

        Dim Table As DataTable = CLS_DBF_INTERFACE.getDBFTable("CLIENTES.DBF", Folder)
        Assert.Equal({"NOMBRE", "IMPORTE", "FECHA"}, Table.Columns.Cast(Of DataColumn).Select(Function(Column) Column.ColumnName))
        Assert.Equal(2, Table.Rows.Count)
        Assert.Equal({"Peña", "12.50", "2024-01-31"}, {Table.Rows(0)(0), CDec(Table.Rows(0)(1)).ToString(Globalization.CultureInfo.InvariantCulture), CDate(Table.Rows(0)(2)).ToString("yyyy-MM-dd")})
        Assert.Equal(-3D, CDec(Table.Rows(1)("IMPORTE")))
        Assert.True(IsDBNull(Table.Rows(1)("FECHA")))
        Assert.Null(CLS_DBF_INTERFACE.getDBFTable("NOEXISTE", Folder))
    End Sub

End Class
