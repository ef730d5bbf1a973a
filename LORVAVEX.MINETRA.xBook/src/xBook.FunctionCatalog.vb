' Builds a fixed catalog of 34 entries as a DataTable, and provides Boolean validators that read
' values from a form through late-bound property chains. Each catalog entry has an id, a display
' name, a group key and an optional text template. The templates are made by concatenating or
' line-appending string fragments fetched from ResourceStrings.a, and several fragments are shared
' between entries. Each validator reads a nested member path such as form.X.Y.Z with CallByName.
' On rejection it shows a modal message and returns False, and on an exception it shows an error
' box.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Partial Public Class xBook

    ''' <summary>
    ''' Returns a new table on every call, so callers may modify it freely. Rows are added in id
    ''' order 1 to 34, and each row is filled in full before Rows.Add. Entries whose Consulta is
    ''' String.Empty carry no template text.
    ''' </summary>
    Public Shared Function Get_Funcion_Avanzada_(ByVal Proyecto As String) As DataTable
        Dim dt As DataTable
        Dim dtr As DataRow

        ' Columns added by name only get the DataType String, so the integer ids are stored as
        ' text ("1" to "34"). Filters and sorts on Id_Auxiliar therefore compare strings, which
        ' puts "10" before "2".
        dt = New DataTable
        With dt
            .Columns.Add("Id_Auxiliar")
            .Columns.Add("Nombre")
            .Columns.Add("Id_Grupo_Auxiliar")
            .Columns.Add("Consulta")
        End With

        ' NewRow only creates a row that matches the schema. The row is not part of dt until
        ' Rows.Add runs, so every row must be fully populated before it is added.
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 1
            .Item("Nombre") = "[Resultado] = 1 + 2 + 3"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443293363)
            ' The template begins with a declaration line, and vbNewLine ends that line so the
            ' next fragment starts on a new line.
            .Item("Consulta") = "DECLARE @Cantidad INT;" & vbNewLine
        End With

        With dtr
            ' Plain & concatenation adds no separator, so the appended fragment is placed directly
            ' after the declaration line's line break.
            .Item("Consulta") = .Item("Consulta") & ResourceStrings.a(1443291111)
        End With

        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 2
            .Item("Nombre") = "[Resultado] = Proyecto"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443293420)
            ' Row 2's template is this fragment followed by four more appended with &. No spaces
            ' or line breaks are inserted between them, so any separation has to come from the
            ' fragments themselves.
            .Item("Consulta") = ResourceStrings.a(1443293472)
        End With

        With dtr
            .Item("Consulta") = .Item("Consulta") & ResourceStrings.a(1443293574)
        End With

        With dtr
            .Item("Consulta") = .Item("Consulta") & ResourceStrings.a(1443293652)
        End With

        With dtr
            .Item("Consulta") = .Item("Consulta") & ResourceStrings.a(1443293692)
        End With

        With dtr
            .Item("Consulta") = .Item("Consulta") & ResourceStrings.a(1443298029)
        End With

        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 3
            .Item("Nombre") = "[Resultado] = @USUARIO"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294742)
            ' An empty Consulta marks an entry that has a name and a group but no query text. Rows
            ' 3 to 6, 8, 9, 12 to 15 and 17 onward are all like this.
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 4
            .Item("Nombre") = "[Resultado] = @ID_USUARIO"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294798)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 5
            .Item("Nombre") = "[Resultado] = @CIA_USR"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294893)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 6
            .Item("Nombre") = "[Resultado] = @FECHA_AC"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294987)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        'Resultado_por_Constante
        Dim StrQuery_1 As New System.Text.StringBuilder(ResourceStrings.a(1443295080))
        ' The constructor's fragment has no line break of its own, so this bare AppendLine ends
        ' the first line. Each later AppendLine writes its fragment plus Environment.NewLine, so
        ' the finished text always ends with a line break.
        StrQuery_1.AppendLine()
        ' This fragment is also used in the row 10 and row 11 templates, so editing its resource
        ' changes all three entries.
        StrQuery_1.AppendLine(ResourceStrings.a(1443297430))
        StrQuery_1.AppendLine(ResourceStrings.a(1443295170))
        StrQuery_1.AppendLine(ResourceStrings.a(1443295208))
        StrQuery_1.AppendLine(ResourceStrings.a(1443294255))
        StrQuery_1.AppendLine(ResourceStrings.a(1443298865))
        StrQuery_1.AppendLine(ResourceStrings.a(1443298882))
        StrQuery_1.AppendLine(ResourceStrings.a(1443294317))
        StrQuery_1.AppendLine(ResourceStrings.a(1443299092))
        ' Rows 7, 10 and 11 all close with the same two fragments (299092 then 299077), and 298882
        ' comes shortly before them in each.
        StrQuery_1.AppendLine(ResourceStrings.a(1443299077))

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 7
            .Item("Nombre") = "[Resultado] = Constante"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294377)
            .Item("Consulta") = StrQuery_1
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 8
            .Item("Nombre") = "Resultado por Invocación"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294485)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 9
            .Item("Nombre") = "Resultado por [Valor estático]"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443238429)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        ' A new builder is assigned rather than reusing the previous one, so row 10's text starts
        ' with only this opening fragment. As with row 7, AppendLine() then ends that first line.
        StrQuery_1 = New System.Text.StringBuilder(ResourceStrings.a(1443238445))
        StrQuery_1.AppendLine()
        StrQuery_1.AppendLine(ResourceStrings.a(1443238489))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238622))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238603))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238671))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238764))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238907))
        StrQuery_1.AppendLine(ResourceStrings.a(1443237917))
        StrQuery_1.AppendLine(ResourceStrings.a(1443297430))
        StrQuery_1.AppendLine(ResourceStrings.a(1443237989))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238112))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238205))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238276))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239444))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239486))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239527))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239632))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239743))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239799))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238938))
        StrQuery_1.AppendLine(ResourceStrings.a(1443238954))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239016))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239115))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239144))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239169))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239227))
        StrQuery_1.AppendLine(ResourceStrings.a(1443298882))
        StrQuery_1.AppendLine(ResourceStrings.a(1443239254))
        StrQuery_1.AppendLine(ResourceStrings.a(1443299092))
        StrQuery_1.AppendLine(ResourceStrings.a(1443299077))
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 10
            .Item("Nombre") = "Resultado por Constante[T: int]"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443239303)
            ' ToString copies the builder's current text into the cell, so later appends to the
            ' builder do not reach the row.
            .Item("Consulta") = StrQuery_1.ToString
        End With
        dt.Rows.Add(dtr)

        ' Row 11 has its own opening line. Its second line is row 10's opening fragment
        ' (1443238445), so row 11's template contains row 10's first line as its own second line.
        Dim StrQuery1_1 As New System.Text.StringBuilder(ResourceStrings.a(1443240473))
        StrQuery1_1.AppendLine()
        StrQuery1_1.AppendLine(ResourceStrings.a(1443238445))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240505))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443238622))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240648))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240750))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240856))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443238907))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240959))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443297430))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240013))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240066))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240141))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240276))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240321))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241542))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241668))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241755))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241895))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443240995))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241068))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241130))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241259))
        ' From here on, row 11 repeats row 10's closing sequence exactly, except for the single
        ' fragment at 241294 (row 10 uses 239254 at that position).
        StrQuery1_1.AppendLine(ResourceStrings.a(1443239144))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443239169))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443239227))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443298882))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443241294))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443299092))
        StrQuery1_1.AppendLine(ResourceStrings.a(1443299077))
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 11
            ' From this row on, many names come from resources rather than literals, so the shown
            ' text is not visible in this source.
            .Item("Nombre") = ResourceStrings.a(1443292565)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443241380)
            .Item("Consulta") = StrQuery1_1.ToString
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 12
            .Item("Nombre") = "Asignar a Auxiliar"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234319)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 13
            .Item("Nombre") = "Asignar desde [VARIABLE]"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234423)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 14
            .Item("Nombre") = "Asignar desde [PARAMETRO]"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234468)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 15
            .Item("Nombre") = "Asignar desde [ROW `{}` de SELECT de GRID]"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234552)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 16
            .Item("Nombre") = "Asignar desde RESULTADO"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234642)

            ' The builder is declared inside the With block and exists only for row 16's template.
            ' It follows the same pattern: an opening fragment, then an empty AppendLine, then one
            ' line per fragment.
            Dim StrQuery_3 As New System.Text.StringBuilder(ResourceStrings.a(1443233916))
            StrQuery_3.AppendLine()
            StrQuery_3.AppendLine(ResourceStrings.a(1443233932))
            StrQuery_3.AppendLine(ResourceStrings.a(1443233998))
            StrQuery_3.AppendLine(ResourceStrings.a(1443234057))
            StrQuery_3.AppendLine(ResourceStrings.a(1443234178))
            ' Fragment 1443234225 is appended here and again as the final line, so that text
            ' appears twice in row 16's template.
            StrQuery_3.AppendLine(ResourceStrings.a(1443234225))
            StrQuery_3.AppendLine(ResourceStrings.a(1443234210))
            StrQuery_3.AppendLine(ResourceStrings.a(1443234288))
            StrQuery_3.AppendLine(ResourceStrings.a(1443235376))
            StrQuery_3.AppendLine(ResourceStrings.a(1443235509))
            StrQuery_3.AppendLine(ResourceStrings.a(1443235524))
            StrQuery_3.AppendLine(ResourceStrings.a(1443235632))
            StrQuery_3.AppendLine(ResourceStrings.a(1443234225))

            .Item("Consulta") = StrQuery_3.ToString
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 17
            ' VB string literals do not escape ampersands, so the stored name contains two &
            ' characters followed by a trailing space.
            .Item("Nombre") = "Operador: && "
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443235630)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 18
            .Item("Nombre") = "Operador: || "
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443235732)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 19
            .Item("Nombre") = "Operador: !"
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443235781)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 20
            .Item("Nombre") = ResourceStrings.a(1443293855)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234864)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 21
            .Item("Nombre") = ResourceStrings.a(1443293884)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234914)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 22
            .Item("Nombre") = ResourceStrings.a(1443293948)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234978)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 23
            .Item("Nombre") = ResourceStrings.a(1443293958)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443235126)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 24
            .Item("Nombre") = ResourceStrings.a(1443294013)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443235145)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 25
            .Item("Nombre") = ResourceStrings.a(1443293904)
            ' Row 25 reuses row 21's group key, so grouping or filtering on Id_Grupo_Auxiliar puts
            ' both entries together.
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443234914)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 26
            .Item("Nombre") = ResourceStrings.a(1443294030)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443235262)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 27
            .Item("Nombre") = ResourceStrings.a(1443294083)
            ' In rows 27 to 32 the same resource supplies both Nombre and Id_Grupo_Auxiliar, so
            ' the two columns hold identical text for these rows.
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294083)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 28
            .Item("Nombre") = ResourceStrings.a(1443294113)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294113)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 29
            .Item("Nombre") = ResourceStrings.a(1443294153)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443294153)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 30
            .Item("Nombre") = ResourceStrings.a(1443293238)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443293238)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 31
            .Item("Nombre") = ResourceStrings.a(1443293206)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443293206)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 32
            .Item("Nombre") = ResourceStrings.a(1443293279)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443293279)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)
        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 33
            .Item("Nombre") = ResourceStrings.a(1443293283)
            ' Rows 33 and 34 go back to separate resources for name and group key.
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443236361)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        dtr = dt.NewRow
        With dtr
            .Item("Id_Auxiliar") = 34
            .Item("Nombre") = ResourceStrings.a(1443293327)
            .Item("Id_Grupo_Auxiliar") = ResourceStrings.a(1443236653)
            .Item("Consulta") = String.Empty
        End With
        dt.Rows.Add(dtr)

        ' The returned table holds 34 rows in the order they were added, with ids 1 to 34 and none
        ' skipped or repeated.
        Return dt

    End Function

    ''' <summary>
    ''' MsgBox is modal, so this returns only after the user closes the box. The result is True
    ''' whatever button closes it.
    ''' </summary>
    Private Shared Function ShowMessageAndAccept() As Boolean
        MsgBox(ResourceStrings.a(1443235887))
        Return True
    End Function

    ''' <summary>
    ''' Accepts when a count-like value reached through three nested members of form is below 5. For
    ''' example, 4 returns True, while 5 shows a message and returns False.
    ''' </summary>
    Private Shared Function ValidateCountBelowLimit(ByVal form As Object) As Boolean
        Try
            ' Each CallByName with CallType.Get reads one property of the previous result, late
            ' bound. The final comparison with 5 is also late bound, so it depends on the runtime
            ' type of the value read.
            If CallByName(CallByName(CallByName(form, ResourceStrings.a(1443267820), CallType.Get), _
                ResourceStrings.a(1443272061), CallType.Get), ResourceStrings.a(1443235962), CallType.Get) < 5 Then
                Return True
            End If

            ' The second argument False converts to MsgBoxStyle 0, which gives a box with only an
            ' OK button.
            MsgBox(ResourceStrings.a(1443235951), False)

            Return False
        Catch ex As Exception
            ' The function has no Return after this error box, so after an exception it yields
            ' False, the default Boolean value.
            System.Windows.Forms.MessageBox.Show(ResourceStrings.a(1443236023) & ex.Message, ResourceStrings.a(1443287642), _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Checks a text member of form against the regular expression in s. Empty text passes,
    ''' non-empty text that does not match is rejected, and non-empty text that matches passes.
    ''' </summary>
    Private Shared Function ValidateFieldPattern(ByVal form As Object) As Boolean
        Dim s As String
        Dim m As System.Text.RegularExpressions.Match

        Try
            ' The pattern comes from resources, so what counts as valid is defined entirely by
            ' that string.
            s = ResourceStrings.a(1443236059)
            ' The match is computed before the emptiness test, using the same three-level member
            ' path that the test then reads a second time. CStr turns Nothing into an empty
            ' string, so Regex.Match does not receive Nothing.
            m = Regex.Match(CStr(CallByName(CallByName(CallByName(form, ResourceStrings.a(1443267820), CallType.Get), _
                ResourceStrings.a(1443274739), CallType.Get), ResourceStrings.a(1443273517), CallType.Get)), s)
            ' VB treats Nothing as equal to String.Empty in this comparison, so a missing value
            ' takes the same accepting path as blank text.
            If Not CallByName(CallByName(CallByName(form, ResourceStrings.a(1443267820), CallType.Get), _
                ResourceStrings.a(1443274739), CallType.Get), ResourceStrings.a(1443273517), CallType.Get) = String.Empty Then
                If Not m.Success Then
                    MsgBox(ResourceStrings.a(1443236155))
                    ' After the message, a method on the form named by this resource is invoked by
                    ' name with no arguments, before False is returned.
                    CallByName(form, ResourceStrings.a(1443236169), CallType.Method)
                    Return False
                End If
            End If
            ' This is reached when the text is empty or the pattern matched.
            Return True

        Catch ex As Exception
            ' After an exception only this box is shown, and the function then ends without a
            ' Return, giving False.
            System.Windows.Forms.MessageBox.Show(String.Format(ResourceStrings.a(1443236221), ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Validates values read from sender only; ClientForm is not read. There are two checks: the
    ''' length of one member, then the content of another member.
    ''' </summary>
    Public Shared Function PersonaFisica_RFC(ByVal ClientForm As Object, ByVal sender As Object) As Boolean

        Try

            ' The first member's length must be exactly 12 or 13. For example, 13 characters
            ' continues, while 11 goes to the Else branch. Len of Nothing is 0, so a missing value
            ' is rejected.
            If Len(CallByName(CallByName(CallByName(sender, ResourceStrings.a(1443267820), CallType.Get), _
                ResourceStrings.a(1443272061), CallType.Get), ResourceStrings.a(1443272032), CallType.Get)) = 13 _
            OrElse Len(CallByName(CallByName(CallByName(sender, ResourceStrings.a(1443267820), CallType.Get), _
                ResourceStrings.a(1443272061), CallType.Get), ResourceStrings.a(1443272032), CallType.Get)) = 12 Then
                ' The second check reads a different member path (the same one
                ' ValidateFieldPattern uses). It rejects only when that value is non-empty and the
                ' business-layer check returns False. AndAlso skips the business-layer call when
                ' the value is empty.
                If CallByName(CallByName(CallByName(sender, ResourceStrings.a(1443267820), CallType.Get), _
                    ResourceStrings.a(1443274739), CallType.Get), ResourceStrings.a(1443273517), CallType.Get) <> String.Empty _
                AndAlso Not EVRERA.BusinessLayer.CLS_RegEx.IsRFCValidPersonaFisica(CStr(CallByName(CallByName(CallByName(sender, _
                    ResourceStrings.a(1443267820), CallType.Get), ResourceStrings.a(1443274739), CallType.Get), _
                    ResourceStrings.a(1443273517), CallType.Get))) Then
                    MsgBox("Dato invalido en RFC Empresa", False)
                    Return False
                End If
            Else
                ' Both the length failure and the format failure show the same message, so the
                ' user cannot tell which check failed.
                MsgBox("Dato invalido en RFC Empresa", False)
                Return False
            End If

            ' This is reached when the length is 12 or 13 and the second value is empty or passes
            ' the check.
            Return True

        Catch ex As Exception
            ' The exception text is appended to a resource prefix. The function then ends without
            ' a Return, which yields False.
            System.Windows.Forms.MessageBox.Show(ResourceStrings.a(1443236306) & ex.Message, ResourceStrings.a(1443287642), _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
