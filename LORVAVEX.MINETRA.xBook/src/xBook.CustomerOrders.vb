Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL

Partial Public Class xBook
    'Grid [Customer-Order Details]
    Private Shared Function PopulateGridRow(sender As Object, e As Object) As Boolean
        Try
            Dim grdDet As DataGridView
            Try
                ' A failed cast returns True and leaves the grid unchanged. DirectCast of Nothing
                ' does not throw here: grdDet becomes Nothing, the CurrentRow access below throws,
                ' and the outer Catch shows a message and returns False.
                grdDet = DirectCast(e, DataGridView)
            Catch exCast As Exception
                Return True
            End Try
            ' IIf evaluates both of its branches, so both cell reads always run; DBNull becomes an
            ' empty string. A cell holding Nothing instead of DBNull gives a Nothing string, which
            ' throws at the Trim on the next line and ends in the outer Catch.
            Dim CellValue As String = IIf(IsDBNull(grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443253036)).Value), String.Empty, grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443253036)).Value)

            ' A blank or whitespace-only code returns True without querying anything, so clearing
            ' the cell never changes the rest of the row.
            If CellValue.Trim() <> String.Empty Then
                'Trae quotes cuyo item_code_lib sea igual al que pusieron
                Dim dtFound As DataTable = SqlHelper.ExecuteDatatable(ResourceStrings.GetString(1443272946), CONFIG.SystemConnectionString) 'SP1

                ' strCodLib stays empty unless the first query yields a non-blank value. The
                ' second query is then formatted with an empty first argument rather than being
                ' skipped.
                Dim strCodLib As String
                strCodLib = String.Empty
                ' Only the first row of the first query is read. A Nothing table, zero rows or a
                ' blank value all leave strCodLib empty.
                If dtFound IsNot Nothing Then
                    If dtFound.Rows.Count > 0 Then
                        If dtFound.Rows(0)(ResourceStrings.GetString(1443273148)).ToString().Trim() <> String.Empty Then
                            strCodLib = dtFound.Rows(0)(ResourceStrings.GetString(1443273148)).ToString().Trim()
                        End If
                    End If
                End If

                ' strCodLib fills placeholder {0} and the typed code fills {1}. Single quotes are
                ' doubled so that a quote inside a SQL string literal stays literal text, for
                ' example O'Neil becomes O''Neil. dt is not checked for Nothing before Rows is
                ' read.
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Format(ResourceStrings.GetString(1443264023), strCodLib, CellValue.Replace("'", "''")), CONFIG.SystemConnectionString) 'SP3

                ' No matching row returns False and leaves every cell in the row as it was. Only
                ' the first matching row is used.
                If dt.Rows.Count > 0 Then
                    ' EstItem is True only when the trimmed status column equals one fixed
                    ' resource value. Every other status, including blank, counts as not active.
                    Dim EstItem As Boolean = (dt.Rows(0)(ResourceStrings.GetString(1443264114)).ToString().Trim() = ResourceStrings.GetString(1443247725)) 'Activo

                    With grdDet
                        ' The value cell is editable only for an active item. Otherwise it is
                        ' locked and overwritten from the lookup just below.
                        .CurrentRow.Cells(ResourceStrings.GetString(1443280265)).ReadOnly = Not EstItem
                        ' These two cells are always copied from the lookup row, whatever the
                        ' item's status.
                        .CurrentRow.Cells(ResourceStrings.GetString(1443264111)).Value = dt.Rows(0)(ResourceStrings.GetString(1443264111)).ToString().Trim()
                        'Nombre
                        .CurrentRow.Cells(ResourceStrings.GetString(1443264157)).Value = dt.Rows(0)(ResourceStrings.GetString(1443264157)).ToString().Trim()
                        'Precio
                        If Not EstItem Then
                            ' The value for an inactive item is always rebuilt as the prefix cell,
                            ' a separator resource and the looked-up value. With prefix "A" and
                            ' looked-up value "10" the result is "A", then the separator, then
                            ' "10"; with a blank prefix it is just "10". A prefix cell holding
                            ' Nothing throws at ToString and reaches the outer Catch.
                            .CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value = IIf(Not .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() = String.Empty, .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() + ResourceStrings.GetString(1443264141), String.Empty) & dt.Rows(0)(ResourceStrings.GetString(1443280265)).ToString().Trim()
                            'Valor
                        Else
                            ' For an active item, an empty value cell gets the same composition as
                            ' for an inactive one. A value the user already entered is kept
                            ' instead of the lookup value; only its prefix is reapplied.
                            If IIf(IsDBNull(grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value), String.Empty, grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value) = String.Empty Then
                                .CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value = IIf(Not .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() = String.Empty, .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() + ResourceStrings.GetString(1443264141), String.Empty) & dt.Rows(0)(ResourceStrings.GetString(1443280265)).ToString().Trim()
                                'Valor
                            Else
                                ' The value cell is split on hyphens so a stale prefix can be
                                ' stripped before the current one is reapplied. For example,
                                ' "X-25" gives {"X","25"}, and "25" is kept.
                                Dim arrValue() As String = grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value.ToString().Trim().Split(New Char() {"-"c})

                                ' String.Split returns an array, not Nothing, so in practice one
                                ' of the two branches below runs.
                                If (IsNothing(arrValue)) Then
                                    grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value = String.Empty
                                ElseIf arrValue.Count = 1 Then
                                    ' A value with no hyphen is treated as the bare value and gets
                                    ' the current prefix, if any, placed in front of it.
                                    grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value = IIf(Not .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() = String.Empty, .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() + ResourceStrings.GetString(1443264141), String.Empty) & arrValue(0).Trim()
                                Else
                                    ' With one or more hyphens only the second piece is kept. For
                                    ' "A-B-C" that is "B", and the "C" is dropped.
                                    grdDet.CurrentRow.Cells(ResourceStrings.GetString(1443280265)).Value = IIf(Not .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() = String.Empty, .CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value.ToString().Trim() + ResourceStrings.GetString(1443264141), String.Empty) & arrValue(1).Trim()
                                End If
                            End If
                        End If
                    End With
                    ' True is reached after the row has been filled from the lookup, whichever
                    ' branch set the value cell.
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ' Any exception in the lookup or the row update is shown with its message text, and
            ' the function returns False.
            MsgBox(String.Format(ResourceStrings.GetString(1443264179), ex.Message))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every object access here goes through CallByName, so property and member names come from
    ''' resource strings and are resolved at run time. A misspelled name only fails when the call
    ''' runs, and then lands in the Catch.
    ''' </summary>
    Private Shared Function HandleGridAction(sender As Object, e As Object) As Boolean
        Dim objRow As Object
        Dim strAction As String
        Dim strStatus As String
        Dim strOption As String
        Dim dtRows As DataTable
        Dim drFound() As DataRow

        Try
            ' If the second-level object is Nothing the method skips all checks and returns True.
            ' If the first level is Nothing, the nested CallByName throws and the Catch returns
            ' False.
            If CallByName(CallByName(sender, ResourceStrings.GetString(1443280479), CallType.Get), ResourceStrings.GetString(1443272486), CallType.Get) IsNot Nothing Then
                ' The action is read through an indexed Get with a fixed key. A missing entry that
                ' yields Nothing throws at ToString.
                strAction = CallByName(CallByName(CallByName(sender, ResourceStrings.GetString(1443280479), CallType.Get), ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443264196)).ToString().Trim()
                ' The same member name is read twice in a row to reach the row object from e.
                objRow = CallByName(CallByName(e, ResourceStrings.GetString(1443264242), CallType.Get), ResourceStrings.GetString(1443264242), CallType.Get)

                If objRow IsNot Nothing Then
                    If Not String.IsNullOrEmpty(strAction) Then
                        ' CStr of Nothing gives a Nothing string, and VB string equality treats
                        ' that the same as an empty string in the comparisons below.
                        strStatus = CStr(CallByName(CallByName(objRow, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443264231)))
                        strOption = CStr(CallByName(CallByName(objRow, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443264277)))

                        Select Case strAction
                            Case ResourceStrings.GetString(1443264270)
                                ' And evaluates both comparisons, unlike AndAlso; with plain
                                ' strings the result is the same. The two blocking combinations
                                ' for this action clear the row's option field and return False.
                                If strStatus = ResourceStrings.GetString(1443264288) And strOption = ResourceStrings.GetString(1443264339) Then
                                    MessageBox.Show(ResourceStrings.GetString(1443264327), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    CallByName(CallByName(objRow, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443264277), String.Empty)
                                    Return False
                                End If
                                If strStatus = ResourceStrings.GetString(1443264288) And strOption = ResourceStrings.GetString(1443264432) Then
                                    MessageBox.Show(ResourceStrings.GetString(1443264420), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    CallByName(CallByName(objRow, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443264277), String.Empty)
                                    Return False
                                End If
                                ' This combination only warns: it shows a message when the related
                                ' table has rows matching a fixed filter, then falls through to
                                ' return True.
                                If strStatus = ResourceStrings.GetString(1443263505) And strOption = ResourceStrings.GetString(1443264339) Then
                                    dtRows = CType(CallByName(CallByName(objRow, ResourceStrings.GetString(1443272597), CallType.Get), ResourceStrings.GetString(1443263492), CallType.Get), DataTable)
                                    If dtRows IsNot Nothing Then
                                        ' The filter expression is a fixed resource string and
                                        ' takes no values from the current row.
                                        drFound = dtRows.Select(ResourceStrings.GetString(1443263538))
                                        If drFound IsNot Nothing Then
                                            If drFound.Length > 0 Then
                                                MessageBox.Show(ResourceStrings.GetString(1443263566), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                            End If
                                        End If
                                    End If
                                End If

                            ' For this action the status/option pairing that only warned under the
                            ' first action now blocks. The pairing that blocked there now only
                            ' warns.
                            Case ResourceStrings.GetString(1443264311)
                                If strStatus = ResourceStrings.GetString(1443263505) And strOption = ResourceStrings.GetString(1443264339) Then
                                    MessageBox.Show(ResourceStrings.GetString(1443263708), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    CallByName(CallByName(objRow, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443264277), String.Empty)
                                    Return False
                                End If
                                If strStatus = ResourceStrings.GetString(1443264288) And strOption = ResourceStrings.GetString(1443264339) Then
                                    dtRows = CType(CallByName(CallByName(objRow, ResourceStrings.GetString(1443272597), CallType.Get), ResourceStrings.GetString(1443263492), CallType.Get), DataTable)
                                    If dtRows IsNot Nothing Then
                                        drFound = dtRows.Select(ResourceStrings.GetString(1443263757))
                                        If drFound IsNot Nothing AndAlso drFound.Length > 0 Then
                                            MessageBox.Show(ResourceStrings.GetString(1443263813), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                        End If
                                    End If
                                End If

                            ' The third action never blocks. Each of its two checks can at most
                            ' show a warning before the method returns True.
                            Case ResourceStrings.GetString(1443264316)
                                If strStatus = ResourceStrings.GetString(1443263505) And strOption = ResourceStrings.GetString(1443264339) Then
                                    dtRows = CType(CallByName(CallByName(objRow, ResourceStrings.GetString(1443272597), CallType.Get), ResourceStrings.GetString(1443263492), CallType.Get), DataTable)
                                    If dtRows IsNot Nothing Then
                                        drFound = dtRows.Select(ResourceStrings.GetString(1443263538))
                                        If drFound IsNot Nothing AndAlso drFound.Length > 0 Then
                                            MessageBox.Show(ResourceStrings.GetString(1443263566), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                        End If
                                    End If
                                End If
                                If strStatus = ResourceStrings.GetString(1443264288) And strOption = ResourceStrings.GetString(1443264339) Then
                                    dtRows = CType(CallByName(CallByName(objRow, ResourceStrings.GetString(1443272597), CallType.Get), ResourceStrings.GetString(1443263492), CallType.Get), DataTable)
                                    If dtRows IsNot Nothing Then
                                        drFound = dtRows.Select(ResourceStrings.GetString(1443263757))
                                        If drFound IsNot Nothing AndAlso drFound.Length > 0 Then
                                            MessageBox.Show(ResourceStrings.GetString(1443263813), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                        End If
                                    End If
                                End If
                        End Select
                    Else
                        ' An empty action clears both the status and option fields of the row. The
                        ' method still returns True afterward.
                        MessageBox.Show(ResourceStrings.GetString(1443263967), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        CallByName(CallByName(objRow, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443264231), String.Empty)
                        CallByName(CallByName(objRow, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443264277), String.Empty)
                    End If
                End If
            End If
            ' True is also returned when a guard finds Nothing, or when the action matches none of
            ' the three cases.
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format(ResourceStrings.GetString(1443265030), ex.Message))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows a fixed message and returns True in every case.
    ''' </summary>
    Private Shared Function ShowInfoMessage() As Boolean
        MsgBox(ResourceStrings.GetString(1443265071))
        Return True
    End Function

    ''' <summary>
    ''' Shows a message first, then assigns a fixed resource string to a property one level below
    ''' sender. Only an exception from those calls returns False.
    ''' </summary>
    Private Shared Function SetLateProperty(sender As Object) As Boolean
        Try
            MsgBox(ResourceStrings.GetString(1443265096))
            CallByName(CallByName(sender, ResourceStrings.GetString(1443267820), CallType.Get), ResourceStrings.GetString(1443272061), CallType.Let, ResourceStrings.GetString(1443265172))
            Return True
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(1443265176) + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A Nothing sender returns True with no change.
    ''' </summary>
    Private Shared Function SetNestedProperty(sender As Object) As Boolean
        Try
            If sender IsNot Nothing Then
                ' The nested property is replaced by one of its own members: the member is read
                ' from the current value and written back into the same property.
                CallByName(CallByName(sender, ResourceStrings.GetString(1443267820), CallType.Get), ResourceStrings.GetString(1443272061), CallType.Let, CallByName(CallByName(CallByName(sender, ResourceStrings.GetString(1443267820), CallType.Get), ResourceStrings.GetString(1443272061), CallType.Get), ResourceStrings.GetString(1443265211), CallType.Get))
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(1443265197) + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A Nothing e returns True without touching anything.
    ''' </summary>
    Private Shared Function AddRoundedAmount(sender As Object, e As Object) As Boolean
        Dim decAmount As Decimal
        Try
            If e IsNot Nothing Then
                ' The stored value and a constant resource string are both converted with
                ' Convert.ToDecimal, which parses using the current culture. Their sum is rounded
                ' with Decimal.Round to two places, and that overload rounds a midpoint to even.
                ' For example, a sum of 10.125 becomes 10.12, while 10.135 becomes 10.14.
                decAmount = Decimal.Round(Convert.ToDecimal(CallByName(CallByName(e, ResourceStrings.GetString(1443267820), CallType.Get), ResourceStrings.GetString(1443272061), CallType.Get)) + Convert.ToDecimal(ResourceStrings.GetString(1443265230)), 2)
                ' The rounded sum is written back as text in the current culture's format,
                ' replacing the original value.
                CallByName(CallByName(e, ResourceStrings.GetString(1443267820), CallType.Get), ResourceStrings.GetString(1443272061), CallType.Let, decAmount.ToString())
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(1443265269) + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The body is empty, so calling this has no effect on value or any other state.
    ''' </summary>
    Private Shared Sub DoNothing(value As String)
    End Sub

End Class
