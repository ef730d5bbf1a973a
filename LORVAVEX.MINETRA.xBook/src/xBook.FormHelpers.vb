Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Partial Public Class xBook

    ''' <summary>
    ''' Computes whole years of age from the FechaNac field of the object returned by the
    ''' resource-named property of param1, and writes the age to Edad. No Return runs, so the result
    ''' is False, the Boolean default, and param2 is not read.
    ''' </summary>
    Private Shared Function SetAgeFromBirthDate(param1 As Object, param2 As Object) As Boolean
        Try
            ' When that property returns Nothing, nothing is computed and no message appears.
            If CallByName(param1, ResourceStrings.a(1443280479), CallType.Get).WindowTag IsNot Nothing Then
                ' A field value that CDate cannot convert, such as DBNull, throws here and goes to
                ' the message box below, leaving Edad unchanged.
                Dim vFechaNac As Date = CDate(CallByName(param1, ResourceStrings.a(1443280479), CallType.Get).WindowTag.Campos("FechaNac"))
                Dim iEdad As Integer
                iEdad = Date.Today.Year - vFechaNac.Year
                ' One is subtracted while this year's birthday is still ahead. Example: born in
                ' June, today in March, 24 calendar years apart: that June date is after today, so
                ' Edad is 23. For a 29 February birth, AddYears lands on 28 February in non-leap
                ' years, so the birthday counts as reached on that day.
                If Date.Today < vFechaNac.Date.AddYears(iEdad) Then iEdad -= 1
                CallByName(param1, ResourceStrings.a(1443280479), CallType.Get).WindowTag.SetField("Edad", iEdad)
            End If
        Catch ex As Exception
            ' Any failure is reported in this box, including a missing property or field, and the
            ' function still returns False.
            MessageBox.Show(String.Format("Funcion personalizada 1 {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Reads a serial from the XML file named by the Path_File field and stores it in Serial_JBK.
    ''' Every path yields False, so the result does not show whether the serial was read.
    ''' </summary>
    Private Shared Function ApplyXmlFileSetting(param1 As Object, param2 As Object) As Boolean
        Try
            ' A Nothing WindowTag or field value throws here and is caught below.
            Dim strFile As String = param1.WindowTag.Campos("Path_File").ToString.Trim
            ' A blank path skips the read without a message and leaves Serial_JBK as it was.
            If Not String.IsNullOrEmpty(strFile) Then
                If Not FileIO.FileSystem.FileExists(strFile) Then
                    MessageBox.Show("El archivo no existe en el sistema: " + strFile, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                Dim xmlEjemplo As New Xml.XmlDocument
                xmlEjemplo.Load(strFile)
                ' The XPath is relative to the document element, so the file's top element needs a
                ' child named root that contains Serial. If that node is absent, SelectSingleNode
                ' returns Nothing and reading InnerText throws into the handler.
                Dim serial As String = xmlEjemplo.DocumentElement.SelectSingleNode("root/Serial").InnerText
                param1.WindowTag.SetField("Serial_JBK", serial)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("InsertCustomMethod2 {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Starts the program named by a resource string and passes it the current user's login, the
    ''' password and the Path_File value. With no WindowTag nothing happens and no message appears,
    ''' and the result is always False.
    ''' </summary>
    Private Shared Function LaunchWithCredentials(param1 As Object, param2 As Object) As Boolean
        Try
            If DirectCast(param1, Object).WindowTag IsNot Nothing Then
                Dim strFile As String = DirectCast(param1, Object).WindowTag.Campos("Path_File").ToString.Trim

                If Not String.IsNullOrEmpty(strFile) Then
                    Dim strArgumentos As String = String.Empty
                    ' Each value goes through QuoteArgument, so spaces or quotes inside a value
                    ' stay within one argument. The order is login, password, file, with a
                    ' resource string between each pair.
                    strArgumentos = QuoteArgument([GLOBAL].gUsuario.Login) + ResourceStrings.a(1443277468) + QuoteArgument([GLOBAL].gUsuario.Password) + ResourceStrings.a(1443337246) + QuoteArgument(strFile)
                    ' UseShellExecute False makes Process.Start run the named file directly as an
                    ' executable rather than through shell file associations. A missing program
                    ' throws and lands in the handler.
                    Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(ResourceStrings.a(1443337268).Trim, strArgumentos) With {.UseShellExecute = False})
                Else
                    MessageBox.Show("No se ha definido ningun archivo valido", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("InsertCustomMethod3 {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' One argument of a command line, in quotes: a quote in the value is escaped and the backslashes
    ''' before it, or at its end, are doubled, so that the program reads the value back whole.
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        ' Example: for a\"b the first Replace turns the backslash and quote into \\\" and the
        ' result is "a\\\"b". For x\ there is no quote, so the second Replace doubles the trailing
        ' backslash and the result is "x\\". A Nothing value makes Regex.Replace throw.
        Return """" + Text.RegularExpressions.Regex.Replace(Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\"""), "(\\+)$", "$1$1") + """"
    End Function

    ''' <summary>
    ''' Splits the N_Control field into three parts, queries with them and writes the Maximo value
    ''' of the first row to Consecutivo. result is never set, so the function returns False on every
    ''' path.
    ''' </summary>
    Private Shared Function LoadSqlValueIntoProperty(param1 As Object, param2 As Object) As Boolean
        Dim result As Boolean = False

        Dim strN_Control As String
        Dim strCategoria As String
        Dim strConsecutivo As String
        Dim lngConsecutivo As Long
        Try
            If Not DirectCast(param1, Object).WindowTag Is Nothing Then

                strN_Control = DirectCast(param1, Object).WindowTag.Campos("N_Control").ToString.Trim

                If Not String.IsNullOrEmpty(strN_Control) Then
                    ' The parts sit at fixed positions. For ABC-001-000000042, characters 1 to 3
                    ' give ABC, 5 to 7 give 001, and 9 to 17 give 000000042, which becomes 42.
                    ' Characters 4 and 8 are skipped.
                    strCategoria = Mid(strN_Control, 1, 3)
                    strConsecutivo = Mid(strN_Control, 5, 3)
                    ' The string is converted to Long implicitly, so an empty part from a short
                    ' N_Control, or a part that is not numeric, throws and is reported below.
                    lngConsecutivo = Mid(strN_Control, 9, 9)
                    Dim sql As String = ResourceStrings.a(1443337376)

                    ' The two text parts are quoted with any single quotes doubled. The numeric
                    ' part goes in unquoted and, being a Long, can only hold digits and a sign.
                    sql += " attach x where attach.Tipo = x.Tipo AND x.Categoria =" + "'" + strCategoria.Replace("'", "''") + "' AND x.Consecutivo = '" + strConsecutivo.Replace("'", "''") + "' AND attach.Consecutivo = " & CStr(lngConsecutivo)
                    sql += ResourceStrings.a(1443337504)
                    Dim myDatatable As DataTable

                    myDatatable = SqlHelper.ExecuteDatatable(sql, [GLOBAL].CONFIG.SystemConnectionString)

                    If Not myDatatable Is Nothing Then
                        If myDatatable.Rows.Count > 0 Then
                            Dim dblConsecutivo As Double = 0
                            ' The value is converted to Double implicitly. A DBNull here throws
                            ' and is caught below, which leaves Consecutivo unchanged.
                            dblConsecutivo = myDatatable.Rows(0)("Maximo")

                            DirectCast(param1, Object).WindowTag.SetField("Consecutivo", dblConsecutivo)

                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al generar el consecutivo {0}", ex.Message))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reads an option and a key from WindowTag, fills seven fields from one book's header table,
    ''' then copies one value from a second book's table matched on the option and the key. The
    ''' result stays False on every path.
    ''' </summary>
    Private Shared Function LoadBookDetails(param1 As Object, param2 As Object) As Boolean
        Dim result As Boolean = False
        Dim myDatatable As DataTable
        Dim ObjBook As CLS_BookInfo
        Dim strIDBook As String
        Dim strOpcion As String
        Dim strSerial As String
        Dim strValor2 As String
        Dim strValor3 As String
        Dim strValor4 As String
        Dim ObjBusiness As CLS_Book
        Dim dtFecha1 As Date
        Dim dtFecha2 As Date
        Dim strClave As String

        Try
            If DirectCast(param1, Object).WindowTag IsNot Nothing Then

                strOpcion = DirectCast(param1, Object).WindowTag.Campos(ResourceStrings.a(1443337682)).ToString.Trim
                strClave = DirectCast(param1, Object).WindowTag.Campos(ResourceStrings.a(1443337676)).ToString.Trim

                ' An empty option skips both lookups silently. An option that is not numeric
                ' passes this test but makes CDbl throw below once the first query returns rows.
                If Not String.IsNullOrEmpty(strOpcion) Then

                    strIDBook = ResourceStrings.a(1443337712)
                    ObjBusiness = New CLS_Book
                    ObjBook = ObjBusiness.GetBook(strIDBook)

                    ' Only the first book is required. If it is missing, a message is shown and
                    ' the method returns, while a missing second book below only skips the last
                    ' lookup.
                    If ObjBook Is Nothing Then
                        MessageBox.Show(ResourceStrings.a(1443338924) + strIDBook + ResourceStrings.a(1443338948), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return result
                    End If

                    myDatatable = SqlHelper.ExecuteDatatable(ResourceStrings.a(1443247277) + ObjBook.HeaderTableName + ResourceStrings.a(1443337705), [GLOBAL].CONFIG.SystemConnectionString)

                    If Not myDatatable Is Nothing Then
                        If myDatatable.Rows.Count > 0 Then
                            strSerial = String.Empty
                            strValor2 = String.Empty
                            strValor3 = String.Empty
                            strValor4 = String.Empty
                            Dim strValor5 As String = String.Empty

                            ' Only option 1 reads the row. Any other number leaves the five
                            ' strings empty, so the fields below are cleared, not kept. Example:
                            ' option 2 writes empty text to five fields and DBNull to the two date
                            ' fields.
                            If CDbl(strOpcion) = 1 Then
                                strSerial = myDatatable.Rows(0)("Serial_JBK").ToString.Trim()
                                strValor2 = myDatatable.Rows(0)(ResourceStrings.a(1443337676)).ToString.Trim()
                                strValor3 = myDatatable.Rows(0)(ResourceStrings.a(1443338766)).ToString.Trim()
                                ' CDate on empty text throws, which sends the method to the
                                ' handler before any field is written.
                                dtFecha1 = CDate(myDatatable.Rows(0)(ResourceStrings.a(1443338808)).ToString.Trim())
                                dtFecha2 = CDate(myDatatable.Rows(0)(ResourceStrings.a(1443338793)).ToString.Trim())
                                strValor4 = myDatatable.Rows(0)(ResourceStrings.a(1443338821)).ToString.Trim()
                                strValor5 = myDatatable.Rows(0)(ResourceStrings.a(1443338864)).ToString.Trim()
                            End If

                            param1.WindowTag.SetField(ResourceStrings.a(1443338849), strSerial)
                            param1.WindowTag.SetField(ResourceStrings.a(1443338886), strValor2)
                            param1.WindowTag.SetField(ResourceStrings.a(1443338932), strValor3)
                            ' IIf evaluates both branches, so dtFecha1 is read even when it is not
                            ' used. For options other than 1 it holds the Date default, and
                            ' DBNull.Value is what gets stored.
                            param1.WindowTag.SetField(ResourceStrings.a(1443338808), IIf(CDbl(strOpcion) = 1, dtFecha1, DBNull.Value))
                            param1.WindowTag.SetField(ResourceStrings.a(1443338793), IIf(CDbl(strOpcion) = 1, dtFecha2, DBNull.Value))
                            param1.WindowTag.SetField(ResourceStrings.a(1443338821), strValor4)
                            param1.WindowTag.SetField(ResourceStrings.a(1443338864), strValor5)
                        End If
                    End If

                    ObjBook = Nothing
                    strIDBook = ResourceStrings.a(1443339035)
                    ObjBook = ObjBusiness.GetBook(strIDBook)

                    If ObjBook IsNot Nothing Then
                        Dim sql As String = ResourceStrings.a(1443247277) + ObjBook.HeaderTableName
                        ' The option and the key are inserted as text with single quotes doubled,
                        ' between resource-string fragments.
                        sql = sql + ResourceStrings.a(1443339063) + strOpcion.Replace("'", "''") + ResourceStrings.a(1443339051) + strClave.Replace("'", "''") + ResourceStrings.a(1443339079)
                        Dim myDatatable2 As DataTable = SqlHelper.ExecuteDatatable(sql, [GLOBAL].CONFIG.SystemConnectionString)

                        If myDatatable2 IsNot Nothing AndAlso myDatatable2.Rows.Count > 0 Then
                            ' If several rows match, only the first row is used.
                            Dim strResultado As String = myDatatable2.Rows(0)(ResourceStrings.a(1443339135)).ToString.Trim()
                            param1.WindowTag.SetField(ResourceStrings.a(1443339119), strResultado)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ' The resource string is a format that takes ex.Message as argument 0.
            MessageBox.Show(String.Format(ResourceStrings.a(1443339165), ex.Message))
        End Try
        Return result
    End Function
End Class
