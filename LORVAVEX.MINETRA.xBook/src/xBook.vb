' Builds an in-memory table of guidance entries for xBook, with ID, TEMA, TIPO and CONTENIDO
' columns, through one shared function that reads no database, file or shared state. The rows are
' added in a fixed order, and two extra rows go at the top only when the project code passed in
' equals "O400". Every other row is added unconditionally, including those tagged with specific
' project codes. Callers receive the whole table and do any filtering by TEMA or TIPO themselves.
' On any exception the user sees a message box and the caller gets Nothing instead of a table.
Partial Public Class xBook

#Region "Consultar información programada(Validacion Avanzada)"

    ''' <summary>
    ''' Returns 52 rows for any Proyecto and 54 when Proyecto is "O400", always in the order they
    ''' were added, since nothing sorts the table. IDs are not unique: 10 and 12 each appear on two
    ''' rows, so a caller that looks rows up by ID through Select or a filter gets two matches. No
    ''' primary key is declared, so the table accepts these repeats without complaint.
    ''' </summary>
    Public Shared Function Get_Validacion_Avanzada_(ByVal Proyecto As String) As DataTable
        ' A new table is built on every call and handed over as is, so each caller gets its own
        ' instance and can edit it without affecting other callers.
        Dim _miDataTable As New DataTable
        ' Created only just before the ID 7 row and used for nothing else; it stays Nothing if an
        ' exception happens earlier.
        Dim sb As System.Text.StringBuilder = Nothing
        ' Stays Nothing until every row has been added, so an exception while building makes the
        ' function return Nothing rather than a partly filled table.
        Dim _ret As DataTable = Nothing
        ' Holds the same value as Proyecto, and only the O400 check below reads it.
        Dim ProyectoAntiguo As String
        Dim _RowNew As DataRow
        ' _Row serves only the ID 6 row. Every other row goes through _RowNew, which is reassigned
        ' from NewRow before each entry so that no row is overwritten.
        Dim _Row As DataRow
        ' Everything up to the assignment of _ret sits inside the Try, so a failure while adding
        ' columns or rows jumps straight to the Catch and skips the remaining rows.
        Try

            ' The columns are added without a DataType, so all four hold strings. The integers
            ' assigned to ID are stored as text, which makes a sort on ID lexical: "10" comes
            ' before "2".
            _miDataTable.Columns.Add("ID")
            _miDataTable.Columns.Add("TEMA")
            _miDataTable.Columns.Add("TIPO")
            _miDataTable.Columns.Add("CONTENIDO")
            ProyectoAntiguo = Proyecto


            ' The = operator on strings follows the project's Option Compare setting. Visual Basic
            ' treats Nothing as an empty string in this comparison, so a Nothing Proyecto skips
            ' these two rows instead of throwing. Only IDs 1 and 2 depend on the parameter.
            If ProyectoAntiguo = "O400" Then
                ' NewRow creates a detached row with the table's schema. The row joins the table
                ' only at Rows.Add, so a row that is filled but never added is silently dropped.
                _RowNew = _miDataTable.NewRow
                _RowNew("ID") = 1
                _RowNew("TEMA") = "O400"
                _RowNew("TIPO") = "Definición del acrónimo"
                _RowNew("CONTENIDO") = "ALES:  Advanced Labor Effort Summary"
                ' + binds tighter than &, so the empty string and vbCrLf are joined first and the
                ' cell gains one carriage return and line feed at its end.
                _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & "" + vbCrLf
                _miDataTable.Rows.Add(_RowNew)

                ' The second conditional row follows the same steps, so either both O400 rows are
                ' present or neither is.
                _RowNew = _miDataTable.NewRow
                _RowNew("ID") = 2
                _RowNew("TEMA") = "O400"
                _RowNew("TIPO") = "Historia de los cambios"
                _RowNew("CONTENIDO") = "01-11-2014, Orginal Vaersion"

                _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & "" + vbCrLf
                _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
                _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
                _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
                _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""

                _miDataTable.Rows.Add(_RowNew)

            End If


            ' From here on, every row is added regardless of Proyecto, so when the O400 block is
            ' skipped the table starts at ID 3.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 3
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Goal"
            ' ID 3 gets no trailing line break, unlike IDs 4 and 5, which each end with two spaces
            ' and vbCrLf.
            _RowNew("CONTENIDO") = "Esta guía permite a los trabajadores del proyecto gasto entender que los trabajadores usan su tiempo en el proyecto.  Esta guidía le da a el trabajador tres componentes de conlcuir, los cuales son: El estado de los artículos que el trabajdor remitió en el mes pasado, los artÍculos que el trabajdor se dedicará al presente mes y cualqier asunto que necesita la ayuda del gerente."
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 4
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Resumen"
            _RowNew("CONTENIDO") = "Esta guía permite a los trabajadores del proyecto gasto entender que los trabajadores usan su tiempo en el proyecto.  Esta guía le da a el trabajador tres componentes de conlcuir, los cuales son: El estado de los artículo que el trabajdor remitió en el mes pasado, los artículos que el trabajdor se dedicará al presente mes y cualqier asunto que necesita la ayuda del gerente."
            ' Two spaces and a CR LF pair are appended after the paragraph, so the stored text
            ' ends in four extra characters.
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & "  " + vbCrLf
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _miDataTable.Rows.Add(_RowNew)

            ' ID 5 follows the same pattern as ID 4: one long paragraph followed by two spaces and
            ' a line break.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 5
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Guía de Tiempos"
            _RowNew("CONTENIDO") = "Esta guía debe ser remitido por el final del mes a el oficial de remisión apropiado. Como la referencia delgenerico el 6.1 Linea en Temas de Tiempos, por si menos diez días abajo las horas trabajadas deben se remitido electrónicamente, enviando el original a la oficina de las nóminas y una copia al gerente del proyecto.  Se debe  remitir cuando hay las horas trabajadas o no."
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & "  " + vbCrLf
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""
            _RowNew("CONTENIDO") = _RowNew("CONTENIDO") & ""

            ' The row joins the table only here, after its content is complete, so the table never
            ' holds a half-built ID 5 entry.
            _miDataTable.Rows.Add(_RowNew)

            ' Built through _Row rather than _RowNew, but NewRow and Rows.Add are used the same
            ' way, so the row behaves like its neighbours.
            _Row = _miDataTable.NewRow
            _Row("ID") = 6
            _Row("TEMA") = "todos"
            _Row("TIPO") = "Sección Generales"
            _Row("CONTENIDO") = ""

            ' Starting from the empty string set just above, the content becomes two spaces
            ' followed by vbCrLf, four characters in all, so this row carries no readable text.
            _Row("CONTENIDO") = _Row("CONTENIDO") & "  " + vbCrLf
            _Row("CONTENIDO") = _Row("CONTENIDO") & ""
            _Row("CONTENIDO") = _Row("CONTENIDO") & ""
            _Row("CONTENIDO") = _Row("CONTENIDO") & ""
            _Row("CONTENIDO") = _Row("CONTENIDO") & ""
            _Row("CONTENIDO") = _Row("CONTENIDO") & ""
            _Row("CONTENIDO") = _Row("CONTENIDO") & ""
            _Row("CONTENIDO") = _Row("CONTENIDO") & ""

            _miDataTable.Rows.Add(_Row)

            sb = New System.Text.StringBuilder("")

            ' AppendLine with no argument and AppendLine with an empty string each add only
            ' Environment.NewLine. The 15 calls therefore yield 15 line breaks, which is 30
            ' characters of CR LF on Windows and no visible text.
            sb.AppendLine()
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")
            sb.AppendLine("")

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 7
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Sección Generales"
            ' ToString is taken once, after all the appends, and the resulting string is stored in
            ' the cell.
            _RowNew("CONTENIDO") = sb.ToString()
            _miDataTable.Rows.Add(_RowNew)

            ' From ID 8 on, every row carries String.Empty as content, so only IDs 1 to 7 hold any
            ' text, and IDs 6 and 7 hold only whitespace.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 8
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Vista Previa"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 9
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Conclusión"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)


            ' This row and the next both use ID 10 with different TIPO values, so only TIPO tells
            ' them apart.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 10
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Detalle de la  Changes from the Prior Period"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 10
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Asuntos Solicitan Ayuda del Gerente"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            ' TIPO ends in a trailing space here and again at ID 13, so an exact match must
            ' include that space or it finds neither row.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 11
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Copia de Facil "
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 12
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Asuntos Previos"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 12
            _RowNew("TEMA") = ""
            _RowNew("TIPO") = ""
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 13
            _RowNew("TEMA") = "todos"
            _RowNew("TIPO") = "Copia de Facil "
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 14
            _RowNew("TEMA") = "O629"
            _RowNew("TIPO") = "Sección Generales"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 15
            _RowNew("TEMA") = "O600"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 16
            _RowNew("TEMA") = "O600"
            _RowNew("TIPO") = "Seccion del Resumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 17
            _RowNew("TEMA") = "O600"
            _RowNew("TIPO") = "Seccion Ejemplar"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 18
            _RowNew("TEMA") = "O600"
            _RowNew("TIPO") = "Sección Generales"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 19
            _RowNew("TEMA") = "O2259"
            _RowNew("TIPO") = "Representacion de los Cambios"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            ' These four rows carry TEMA "O400" but sit outside the O400 check. They appear even
            ' when Proyecto differs, while IDs 1 and 2 appear only for O400.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 20
            _RowNew("TEMA") = "O400"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 21
            _RowNew("TEMA") = "O400"
            _RowNew("TIPO") = "Generacion del Resumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 22
            _RowNew("TEMA") = "O400"
            _RowNew("TIPO") = "Section Ejemplar"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 23
            _RowNew("TEMA") = "O400"
            _RowNew("TIPO") = "Sección Generales"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            ' The same project code can own several rows with different TIPO values, so a filter
            ' on TEMA alone can return more than one section for a project.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 24
            _RowNew("TEMA") = "O2752"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 25
            _RowNew("TEMA") = "O2752"
            _RowNew("TIPO") = "Seccion Ejemplar"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 26
            _RowNew("TEMA") = "O2752"
            _RowNew("TIPO") = "Sección Generales"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 27
            _RowNew("TEMA") = "O800"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 28
            _RowNew("TEMA") = "O800"
            _RowNew("TIPO") = "Asuntos Previos"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 29
            _RowNew("TEMA") = "O761"
            _RowNew("TIPO") = "Seccion Ejemplar"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 30
            _RowNew("TEMA") = "O761"
            _RowNew("TIPO") = "Seccion del Resume"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 31
            _RowNew("TEMA") = "O762"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 32
            _RowNew("TEMA") = "O763"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 33
            _RowNew("TEMA") = "O1128"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 34
            _RowNew("TEMA") = "O361"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 35
            _RowNew("TEMA") = "O1129"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 36
            _RowNew("TEMA") = "O2255"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 37
            _RowNew("TEMA") = "O1133"
            _RowNew("TIPO") = "Estructura de Codigos"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 38
            _RowNew("TEMA") = "O1131"
            _RowNew("TIPO") = "Estructura de Codigos"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 39
            _RowNew("TEMA") = "O1137"
            _RowNew("TIPO") = "Seccion del Objetivos"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 40
            _RowNew("TEMA") = "O1124"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 41
            _RowNew("TEMA") = "O1139"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 42
            _RowNew("TEMA") = "O1140"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 43
            _RowNew("TEMA") = "O1141"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 44
            _RowNew("TEMA") = "O1122"
            _RowNew("TIPO") = "Seccion del Objetivo"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            ' In IDs 45 and 46, TIPO repeats the TEMA code rather than naming a section type.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 45
            _RowNew("TEMA") = "O593"
            _RowNew("TIPO") = "O593"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 46
            _RowNew("TEMA") = "O2263"
            _RowNew("TIPO") = "O2263"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)


            ' IDs 47 to 52 share one TIPO string, each under a different project code, and are the
            ' last rows added.
            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 47
            _RowNew("TEMA") = "O804"
            _RowNew("TIPO") = "Seccion del Rsumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 48
            _RowNew("TEMA") = "O607"
            _RowNew("TIPO") = "Seccion del Rsumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 49
            _RowNew("TEMA") = "O612"
            _RowNew("TIPO") = "Seccion del Rsumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 50
            _RowNew("TEMA") = "O605"
            _RowNew("TIPO") = "Seccion del Rsumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 51
            _RowNew("TEMA") = "O615"
            _RowNew("TIPO") = "Seccion del Rsumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            _RowNew = _miDataTable.NewRow
            _RowNew("ID") = 52
            _RowNew("TEMA") = "O595"
            _RowNew("TIPO") = "Seccion del Rsumen"
            _RowNew("CONTENIDO") = String.Empty
            _miDataTable.Rows.Add(_RowNew)

            ' _ret is set only after the last Rows.Add succeeds, and this is the only place it
            ' becomes non-Nothing.
            _ret = _miDataTable


        Catch ex As Exception
            ' Shows a modal Windows Forms dialog and waits for the user to close it before
            ' returning. The text joins a fixed prefix, the name of the method where the exception
            ' was raised, and the exception message.
            MessageBox.Show("General.Get_Validacion_Avanzada_ " & ex.TargetSite.Name & " Error: " & ex.Message, "xBook", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Callers must test the result for Nothing, because after a caught exception the dialog
        ' has already been shown and no table comes back.
        Return _ret
    End Function

#End Region

End Class
