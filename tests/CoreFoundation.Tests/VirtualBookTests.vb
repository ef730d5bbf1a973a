Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports DAL = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

' Virtual books (CLS_BookVirtual) over a table of the SQL Server stand-in and over an MS Access file
' read through MDBTools' ODBC driver; a dBase file read through CLS_DBF_INTERFACE.
Public Class VirtualBookTests

    ''' <summary>
    ''' Helper connection for creating source tables and reading virtual books' header tables.
    ''' </summary>
    Private ReadOnly Data As New CLS_BaseDataObject()

    Public Sub New()
        CLS_BaseDataObjectTests.UseShippedConfig()
        Data.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
    End Sub

    ''' <summary>
    ''' A virtual book of a key column CLAVE and the imported NOMBRE and IMPORTE, over these source columns.
    ''' </summary>
    Private Shared Function NewVirtualBook(ByVal Key As String, ByVal Name As String, ByVal Amount As String) As CLS_BookVirtual
        ' The name is unique per run. CLAVE is the only key column, and all three columns are
        ' included, each taking its data from the named source column.
        Dim Book As New CLS_BookVirtual With {.BookName = "VIRTUAL" & Guid.NewGuid().ToString("N").Substring(0, 12)}
        Book.FieldConfigurations.Add(New CLS_VirtualBookField With {.ColumnName = "CLAVE", .OriginalColumn = Key, .ColumnType = CLS_Template_Fields.eFieldTypes.Clave, .IsKeyColumn = True, .IncludeColumn = True})
        Book.FieldConfigurations.Add(New CLS_VirtualBookField With {.ColumnName = "NOMBRE", .OriginalColumn = Name, .ColumnType = CLS_Template_Fields.eFieldTypes.Texto, .IncludeColumn = True})
        Book.FieldConfigurations.Add(New CLS_VirtualBookField With {.ColumnName = "IMPORTE", .OriginalColumn = Amount, .ColumnType = CLS_Template_Fields.eFieldTypes.Numero, .IncludeColumn = True})
        Return Book
    End Function

    Private Function Rows(ByVal BookId As Integer) As DataRow()
        ' A saved book's rows live in BOOK_H_ followed by its id, ordered here by the Numbered
        ' column the refresh assigns.
        Return Data.ExecuteDatatable("SELECT CLAVE, NOMBRE, IMPORTE, Numbered FROM BOOK_H_" & BookId & " ORDER BY Numbered", Nothing, Nothing).Rows.Cast(Of DataRow).ToArray()
    End Function

    <Fact>
    Public Sub VirtualBookOverSqlTableIsRefreshedThroughItsProcedure()
        Dim Source As String = "VSRC_" & Guid.NewGuid().ToString("N")
        Data.ExecuteNonQuery("CREATE TABLE " & Source & " (Clave NVARCHAR(20), Nombre NVARCHAR(50), Importe INT)", Nothing, Nothing)
        ' B is inserted before A.
        Data.ExecuteNonQuery("INSERT INTO " & Source & " (Clave, Nombre, Importe) VALUES ('B', 'Dos', 2), ('A', 'Uno', 1)", Nothing, Nothing)
        Dim Book As CLS_BookVirtual = NewVirtualBook("Clave", "Nombre", "Importe")
        Book.TableSchema = "dbo"
        Book.TableName = Source
        ' Save stores the book pointed at dbo's source table and returns its id.
        Dim Id As Integer = Book.Save()

        ' The first refresh returns the count of imported rows, 2.
        Assert.Equal(2, CLS_BookVirtual.UpdateVirtualBook(Id))
        Data.ExecuteNonQuery("UPDATE " & Source & " SET Nombre = 'Dos bis' WHERE Clave = 'B'; INSERT INTO " & Source & " (Clave, Nombre, Importe) VALUES ('C', 'Tres', 3)", Nothing, Nothing)
        ' Only the new row C is counted. The rename of B is still applied, as the NOMBRE check
        ' below shows.
        Assert.Equal(1, CLS_BookVirtual.UpdateVirtualBook(Id))

        Dim Refreshed As DataRow() = Rows(Id)
        Assert.Equal({"A", "B", "C"}, Refreshed.Select(Function(Row) Row("CLAVE").ToString()))
        ' A gets Numbered 1 even though it was inserted into the source after B.
        Assert.Equal({1, 2, 3}, Refreshed.Select(Function(Row) CInt(Row("Numbered"))))
        Assert.Equal("Dos bis", Refreshed(1)("NOMBRE"))
        Assert.Equal(3.0, CDbl(Refreshed(2)("IMPORTE")))
        ' After three numbered rows, the book's ActualFolio is 4, the next number to assign.
        Assert.Equal(4, New DAL.CLS_Conf_Bloq().GetBook(Id).ActualFolio)
        Assert.Contains(New CLS_BookVirtual().GetSimpleHelpTable().Rows.Cast(Of DataRow), Function(Row) CInt(Row("Id")) = Id)
    End Sub

    <Fact>
    Public Sub OnlyALoadedVirtualBookWithKeyColumnsIsRefreshed()
        ' A plain book, registered without any virtual-book configuration.
        Dim Plain As Integer = New DAL.CLS_Conf_Bloq().Insert(New CLS_BookInfo With {.Name = "LIBRO" & Guid.NewGuid().ToString("N").Substring(0, 12)})
        Dim Refused As Exception = Assert.ThrowsAny(Of Exception)(Function() CLS_BookVirtual.UpdateVirtualBook(Plain))
        ' The refusal message begins with the key CantUpdateVirtualBook.
        Assert.StartsWith("CantUpdateVirtualBook", Refused.Message)
        ' Loading a virtual book by an id that does not exist throws.
        Assert.ThrowsAny(Of Exception)(Function() New CLS_BookVirtual(-1))
    End Sub

    <Fact>
    Public Sub AccessFileTablesAreListedAndPreviewed()
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        ' The second row's Nombre is Nothing, so its mask bit stays clear and the value is stored
        ' as null.
        WriteAccessFile(File, {New Object() {1, "Peña"}, New Object() {2, Nothing}})
        Assert.True(CLS_BookVirtual.TestMSAccessConnection(File, String.Empty))
        ' The catalog lists only Clientes, the one table recorded in MSysObjects.
        Assert.Equal({"Clientes"}, CLS_BookVirtual.GetMSAccessTableCatalog(File, String.Empty))
        Dim Maximum, Value As Integer
        ' Maximum and Value are passed ByRef. The call sets them to the preview's row cap, 100,
        ' and the number of rows read, 2.
        Dim Preview As DataTable = CLS_BookVirtual.GetMsAccessTop100PreviewDatatable(File, String.Empty, "Clientes", Maximum, Value)
        Assert.Equal({"Clave", "Nombre"}, Preview.Columns.Cast(Of DataColumn).Select(Function(Column) Column.ColumnName))
        ' The null Nombre reads back as DBNull, whose ToString is empty, giving "2 ".
        Assert.Equal({"1 Peña", "2 "}, Preview.Rows.Cast(Of DataRow).Select(Function(Row) Row("Clave").ToString() & " " & Row("Nombre").ToString()))
        Assert.Equal({100, 2}, {Maximum, Value})
        Dim Missing As Exception = Assert.ThrowsAny(Of Exception)(Function() CLS_BookVirtual.GetMSAccessTableCatalog(File & ".no", String.Empty))
        ' A path with no file gives the message key rather than a driver error.
        Assert.Equal("DocTemplateErrTCCatalogSubNoMDB", Missing.Message)
    End Sub

    <Fact>
    Public Sub VirtualBookOverAccessTableIsRefreshedFromTheFile()
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        WriteAccessFile(File, {New Object() {7, "Peña"}, New Object() {8, "Ruiz"}})
        ' Nombre serves as both key and name, and IMPORTE takes its values from Clave.
        Dim Book As CLS_BookVirtual = NewVirtualBook("Nombre", "Nombre", "Clave")
        Book.IsFileBased = True
        Book.FileName = File
        Book.WorkSheetName = "Clientes"
        Dim Id As Integer = Book.Save()

        Assert.Equal(2, CLS_BookVirtual.UpdateVirtualBook(Id))
        ' Refreshing again from an unchanged file imports nothing.
        Assert.Equal(0, CLS_BookVirtual.UpdateVirtualBook(Id))
        Assert.Equal({"Peña 7 1", "Ruiz 8 2"}, Rows(Id).Select(Function(Row) String.Format("{0} {1} {2}", Row("CLAVE"), Row("IMPORTE"), Row("Numbered"))))
    End Sub

    <Fact>
    Public Sub DbfFileIsReadIntoADataTable()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        ' dBase III: 32-byte header, one 32-byte descriptor per field, 0x0D, then the records (a flag byte
        ' and the fields' text), the second record deleted.
        Dim File As New List(Of Byte) From {3, 124, 12, 15, 3, 0, 0, 0, 129, 0, 23, 0}
        File.AddRange(New Byte(19) {})
        ' Each field is a name, a type letter, a length and a decimal count. A record is therefore
        ' one flag byte plus 8 + 6 + 8 = 23 bytes.
        For Each Field In {Tuple.Create("NOMBRE", "C"c, 8, 0), Tuple.Create("IMPORTE", "N"c, 6, 2), Tuple.Create("FECHA", "D"c, 8, 0)}
            Dim Descriptor(31) As Byte
            Text.Encoding.ASCII.GetBytes(Field.Item1).CopyTo(Descriptor, 0)
            ' Within a descriptor, byte 11 is the type letter, 16 the length and 17 the decimal
            ' count. The name fills the start, and the rest stays zero.
            Descriptor(11) = CByte(AscW(Field.Item2)) : Descriptor(16) = CByte(Field.Item3) : Descriptor(17) = CByte(Field.Item4)
            File.AddRange(Descriptor)
        Next
        File.Add(&HD)
        ' Three 23-byte records in code page 1252, so ñ takes one byte. The "*" flag marks the
        ' second record as deleted, and the third has a blank date.
        File.AddRange(Text.Encoding.GetEncoding(1252).GetBytes(" Peña     12.5020240131*Borrado   1.0020240101 Ruiz     -3.00        "))
        ' 0x1A ends the dBase file after the records.
        File.Add(&H1A)
        IO.File.WriteAllBytes(IO.Path.Combine(Folder, "CLIENTES.DBF"), File.ToArray())

        Dim Table As DataTable = CLS_DBF_INTERFACE.getDBFTable("CLIENTES.DBF", Folder)
        Assert.Equal({"NOMBRE", "IMPORTE", "FECHA"}, Table.Columns.Cast(Of DataColumn).Select(Function(Column) Column.ColumnName))
        ' The deleted record is skipped, so only Peña and Ruiz remain.
        Assert.Equal(2, Table.Rows.Count)
        ' The name is trimmed, " 12.50" becomes a decimal, and 20240131 becomes a date.
        Assert.Equal({"Peña", "12.50", "2024-01-31"}, {Table.Rows(0)(0), CDec(Table.Rows(0)(1)).ToString(Globalization.CultureInfo.InvariantCulture), CDate(Table.Rows(0)(2)).ToString("yyyy-MM-dd")})
        Assert.Equal(-3D, CDec(Table.Rows(1)("IMPORTE")))
        Assert.True(IsDBNull(Table.Rows(1)("FECHA")))
        ' A missing file yields Nothing rather than an exception.
        Assert.Null(CLS_DBF_INTERFACE.getDBFTable("NOEXISTE", Folder))
    End Sub

#Region "An MS Access file"
    ''' <summary>
    ''' Writes an MS Access 97 (Jet 3) file of 2 KB pages holding the table Clientes (Clave, a long integer;
    ''' Nombre, text) with these rows: the header page (its fields from 0x18 on RC4-encrypted under the
    ''' format's fixed key), a page of usage maps, and a definition page and a data page each for the
    ''' catalog MSysObjects and for Clientes.
    ''' </summary>
    Private Shared Sub WriteAccessFile(ByVal Path As String, ByVal Rows As Object()())
        ' Each column is a name, a type code and a byte length. IsFixed treats type codes 3 and 4
        ' as fixed-width and all others as variable.
        Dim Catalog = {Tuple.Create("Id", 4, 4), Tuple.Create("Name", 10, 255), Tuple.Create("Type", 3, 2), Tuple.Create("Flags", 4, 4), Tuple.Create("LvProp", 11, 0)}
        Dim Clientes = {Tuple.Create("Clave", 4, 4), Tuple.Create("Nombre", 10, 50)}
        Dim Header(2047) As Byte
        Header(1) = 1
        Text.Encoding.ASCII.GetBytes("Standard Jet DB").CopyTo(Header, 4)
        Dim Fields(125) As Byte
        Put(Fields, &H22, &H409, 2) : Put(Fields, &H24, 1252, 2)
        ' Code page 1252 and &H409 are placed in the 126-byte block, which is then encrypted and
        ' copied into the header from 0x18 on.
        RC4({&HC7, &HDA, &H39, &H6B}, Fields).CopyTo(Header, &H18)
        ' Position in this array is the page number: 0 header, 1 usage maps, 2 and 3 the catalog's
        ' definition and data, 4 and 5 Clientes's. So the data pages name definition pages 2 and
        ' 4, the maps mark pages 3 and 5, and the catalog row's Id 4 points at Clientes's
        ' definition.
        Dim Pages = {Header, DataPage(0, {UsageMap(3), UsageMap(5)}), Definition(Catalog, 1, &H100, True), DataPage(2, {Record(Catalog, {4, "Clientes", 1, 0, Nothing})}),
                     Definition(Clientes, Rows.Length, &H101, False), DataPage(4, Rows.Select(Function(Row) Record(Clientes, Row)))}
        ' Six 2048-byte pages are concatenated into a 12288-byte file.
        IO.File.WriteAllBytes(Path, Pages.SelectMany(Function(Page) Page).ToArray())
    End Sub

    Private Shared Sub Put(ByVal Page As Byte(), ByVal Offset As Integer, ByVal Value As Integer, ByVal Length As Integer)
        ' Writes the first Length bytes of BitConverter's encoding, low byte first on
        ' little-endian machines. For example, Put(p, 8, 1252, 2) writes E4 04.
        Array.Copy(BitConverter.GetBytes(Value), 0, Page, Offset, Length)
    End Sub

    Private Shared Function IsFixed(ByVal Column As Tuple(Of String, Integer, Integer)) As Boolean
        Return Column.Item2 = 3 OrElse Column.Item2 = 4
    End Function

    ''' <summary>
    ''' A table definition: the table's counts and usage maps (a row of page 1), then 18 bytes a column
    ''' (type, number, offset among the variable or the fixed columns, flags, length) and the names.
    ''' </summary>
    Private Shared Function Definition(ByVal Columns As Tuple(Of String, Integer, Integer)(), ByVal Rows As Integer, ByVal Map As Integer, ByVal System As Boolean) As Byte()
        ' A definition page has type byte 2 and the characters V and C, followed by the row count
        ' at 0x0C and a byte at 0x14 that differs for the system catalog.
        Dim Page(2047) As Byte
        Page(0) = 2 : Page(1) = 1 : Page(2) = AscW("V"c) : Page(3) = AscW("C"c)
        Put(Page, &HC, Rows, 4) : Page(&H14) = If(System, &H53, &H4E)
        Put(Page, &H15, Columns.Length, 2) : Put(Page, &H17, Columns.Count(Function(Column) Not IsFixed(Column)), 2) : Put(Page, &H19, Columns.Length, 2)
        ' &H100 and &H101 name rows 0 and 1 of page 1, which DataPage(0, ...) fills with the maps
        ' of pages 3 and 5 in that order.
        Put(Page, &H23, Map, 4) : Put(Page, &H27, Map, 4)
        ' Column entries start at 0x2B. FixedAt is the running byte offset among fixed columns,
        ' and VarAt is the running index among variable ones.
        Dim At As Integer = &H2B, FixedAt As Integer = 0, VarAt As Integer = 0
        For n As Integer = 0 To Columns.Length - 1
            Page(At) = CByte(Columns(n).Item2) : Put(Page, At + 1, n, 2) : Put(Page, At + 5, n, 2) : Put(Page, At + 9, &H409, 2)
            Page(At + 13) = CByte(If(IsFixed(Columns(n)), 3, 2)) : Put(Page, At + 16, Columns(n).Item3, 2)
            If Columns(n).Item2 = 10 Then Put(Page, At + 11, 1252, 2)
            If IsFixed(Columns(n)) Then
                ' For the catalog, Id sits at offset 0, Type at 4 and Flags at 6, while Name and
                ' LvProp get variable indexes 0 and 1.
                Put(Page, At + 14, FixedAt, 2) : FixedAt += Columns(n).Item3
            Else
                Put(Page, At + 3, VarAt, 2) : VarAt += 1
            End If
            At += 18
        Next
        For Each Column In Columns
            ' After the 18-byte entries, each name is written with a one-byte length prefix.
            Page(At) = CByte(Column.Item1.Length) : Text.Encoding.ASCII.GetBytes(Column.Item1).CopyTo(Page, At + 1) : At += 1 + Column.Item1.Length
        Next
        ' The used length, measured from byte 8, is stored at offset 8.
        Put(Page, 8, At - 8, 4)
        Return Page
    End Function

    ''' <summary>
    ''' A data page of the table whose definition is on page Table, its records stored from the page's end.
    ''' </summary>
    Private Shared Function DataPage(ByVal Table As Integer, ByVal Records As IEnumerable(Of Byte())) As Byte()
        ' Records are packed downward from the page's end, and Ending tracks the lowest byte used
        ' so far.
        Dim Page(2047) As Byte, Ending As Integer = 2048, k As Integer = 0
        Page(0) = 1 : Page(1) = 1 : Put(Page, 4, Table, 4) : Put(Page, 8, Records.Count, 2)
        For Each Data As Byte() In Records
            ' Each record goes just below the previous one, and its start is written in the offset
            ' table, 2 bytes each from byte 10. Clientes's 13-byte row {1, "Peña"} and 9-byte row
            ' {2, Nothing} land at 2035 and 2026.
            Ending -= Data.Length : Data.CopyTo(Page, Ending) : Put(Page, 10 + 2 * k, Ending, 2) : k += 1
        Next
        Return Page
    End Function

    ''' <summary>
    ''' The column count, the fixed columns, the variable ones, then backwards their end and offsets, their
    ''' count, and the mask of the columns not null.
    ''' </summary>
    Private Shared Function Record(ByVal Columns As Tuple(Of String, Integer, Integer)(), ByVal Values As Object()) As Byte()
        Dim Data As New List(Of Byte) From {CByte(Columns.Length)}
        Dim Variable As New List(Of Byte()), Mask As Integer = 0
        For n As Integer = 0 To Columns.Length - 1
            ' Bit n of the mask is set when the nth value is present, so a null stays
            ' distinguishable from 0 or empty.
            If Values(n) IsNot Nothing Then Mask = Mask Or (1 << n)
            If IsFixed(Columns(n)) Then
                ' A fixed value is written as an Integer cut to the column's length, and a null as
                ' 0.
                Data.AddRange(BitConverter.GetBytes(CInt(If(Values(n), 0))).Take(Columns(n).Item3))
            Else
                Variable.Add(Text.Encoding.GetEncoding(1252).GetBytes(If(CStr(Values(n)), String.Empty)))
            End If
        Next
        Dim Offsets As New List(Of Byte)
        For Each Value As Byte() In Variable
            ' Each offset is inserted at the front, so the offsets end up last-to-first. For {1,
            ' "Peña"}, the data is 5 bytes before "Peña" and 9 after, so the offsets come out as
            ' 9, 5.
            Offsets.Insert(0, CByte(Data.Count)) : Data.AddRange(Value)
        Next
        Offsets.Insert(0, CByte(Data.Count))
        ' The mask takes (columns + 7) \ 8 bytes, which is one byte for both the 2-column and the
        ' 5-column tables.
        Return Data.Concat(Offsets).Concat({CByte(Variable.Count)}).Concat(BitConverter.GetBytes(Mask).Take((Columns.Length + 7) \ 8)).ToArray()
    End Function

    ''' <summary>
    ''' A usage map of one page: type 0, the first page it maps (0), then one bit a page.
    ''' </summary>
    Private Shared Function UsageMap(ByVal Page As Integer) As Byte()
        Dim Map(127) As Byte
        ' Bytes 1 to 4 stay 0 as the first mapped page, and each page's bit is set from byte 5.
        ' Page 3 sets 0x08 in byte 5, and page 5 sets 0x20.
        Map(5 + Page \ 8) = CByte(1 << (Page Mod 8))
        Return Map
    End Function

    Private Shared Function RC4(ByVal Key As Byte(), ByVal Data As Byte()) As Byte()
        ' This is the RC4 key schedule: S starts as 0 to 255 and is permuted by the key bytes.
        Dim S As Integer() = Enumerable.Range(0, 256).ToArray(), j As Integer = 0
        For i As Integer = 0 To 255
            j = (j + S(i) + Key(i Mod Key.Length)) And 255
            Dim t As Integer = S(i) : S(i) = S(j) : S(j) = t
        Next
        Dim x As Integer = 0, y As Integer = 0
        ' x, y and S are captured by the lambda and change as it runs. ToArray enumerates once and
        ' in order, so each byte is XORed with the next keystream byte. Running the same function
        ' on the result restores the input.
        Return Data.Select(Function(b)
                               x = (x + 1) And 255 : y = (y + S(x)) And 255
                               Dim t As Integer = S(x) : S(x) = S(y) : S(y) = t
                               Return CByte(b Xor S((S(x) + S(y)) And 255))
                           End Function).ToArray()
    End Function
#End Region

End Class
