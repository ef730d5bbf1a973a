Imports System.IO

Namespace eBOOK.DataLayer
''' <summary>
''' Reads a dBase table (.dbf) into a DataTable: the file TableName (".dbf" added when it has no
''' extension) in the folder Path. Text in code page 1252; deleted records are left out.
''' </summary>
Public NotInheritable Class CLS_DBFQUERY

    ''' <summary>
    ''' Walks the file in one pass: the 32-byte header, then the field descriptors that become
    ''' columns, then the fixed-length records that become rows.
    ''' </summary>
    Public Shared Function QueryDBF(ByVal TableName As String, ByVal Path As String) As DataTable
        Dim FileName As String = IO.Path.Combine(Path, TableName)
        If IO.Path.GetExtension(FileName) = String.Empty Then FileName &= ".dbf"
        Dim Encoding As Text.Encoding = Text.Encoding.GetEncoding(1252)
        Dim Result As New DataTable(IO.Path.GetFileNameWithoutExtension(FileName))
        Using Reader As New BinaryReader(File.OpenRead(FileName))
            Dim Header As Byte() = Reader.ReadBytes(32)
            ' The header gives the record count (4 bytes at offset 4), the header length and the
            ' record length (2 bytes each at offsets 8 and 10).
            Dim RecordCount As Integer = BitConverter.ToInt32(Header, 4)
            Dim HeaderLength As Integer = BitConverter.ToUInt16(Header, 8)
            Dim RecordLength As Integer = BitConverter.ToUInt16(Header, 10)
            ' Field descriptors of 32 bytes each, up to the terminator 0x0D.
            Dim Types As New List(Of Char), Lengths As New List(Of Integer)
            Dim Descriptor As Byte() = Reader.ReadBytes(32)
            While Descriptor(0) <> &HD
                ' The name is the first 11 bytes, cut at the first NUL; byte 11 holds the type and
                ' byte 16 the field's width.
                Dim Name As String = Encoding.GetString(Descriptor, 0, 11).Split(ChrW(0))(0)
                Dim Type As Char = Char.ToUpperInvariant(ChrW(Descriptor(11)))
                Types.Add(Type)
                Lengths.Add(Descriptor(16))
                Result.Columns.Add(Name, If(Type = "N"c OrElse Type = "F"c, GetType(Decimal), If(Type = "D"c, GetType(Date), If(Type = "L"c, GetType(Boolean), GetType(String)))))
                ' Ends the loop at the header's end even if no 0x0D byte comes first, so record
                ' bytes are never read as descriptors.
                If Reader.BaseStream.Position >= HeaderLength Then Exit While
                Descriptor = Reader.ReadBytes(32)
            End While
            ' Jumps to the first record, skipping the terminator and any bytes between the
            ' descriptors and the data.
            Reader.BaseStream.Position = HeaderLength
            For r As Integer = 1 To RecordCount
                Dim Record As Byte() = Reader.ReadBytes(RecordLength)
                ' A short read means the file ends before RecordCount records, so the rows read so
                ' far are kept.
                If Record.Length < RecordLength Then Exit For
                If Record(0) = AscW("*"c) Then Continue For
                Dim Row As DataRow = Result.NewRow()
                ' Byte 0 is the deletion flag; for widths 10 and 8 the fields start at 1 and 11.
                Dim Offset As Integer = 1
                For i As Integer = 0 To Types.Count - 1
                    Dim Text As String = Encoding.GetString(Record, Offset, Lengths(i))
                    Offset += Lengths(i)
                    Select Case Types(i)
                        Case "N"c, "F"c
                            ' A blank number or date leaves the cell DBNull.
                            If Text.Trim() <> String.Empty Then Row(i) = Decimal.Parse(Text.Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
                        Case "D"c
                            If Text.Trim() <> String.Empty Then Row(i) = Date.ParseExact(Text, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
                        Case "L"c
                            ' Any flag other than T, t, Y, y, F, f, N or n leaves DBNull.
                            If "TtYy".Contains(Text) Then Row(i) = True Else If "FfNn".Contains(Text) Then Row(i) = False
                        Case Else
                            Row(i) = Text.TrimEnd()
                    End Select
                Next
                Result.Rows.Add(Row)
            Next
        End Using
        Return Result
    End Function

End Class
End Namespace
