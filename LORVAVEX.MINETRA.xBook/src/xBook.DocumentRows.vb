' Three shared routines act on a parent object whose members are reached at run time through
' CallByName and resource-string names. ImportDocumentRows rebuilds the DataTable behind the
' parent's grData grid from the detail rows of another document. ApplyViewSettings looks the
' current document up in the system database and calls methods on a nested object with Boolean
' flags chosen by the result. ReadDocumentValue copies one indexed value back into a nested
' object. Each returns True when it finishes. On an exception inside its Try block, each shows a
' message and falls out of the Function, so the Boolean result is False.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.EVRERA.DataAccess

Partial Public Class xBook

    Private Shared Function ImportDocumentRows(ByVal pParent As Object, ByVal pChildren As Object) As Boolean
        Dim i As Integer
        Dim rows() As DataRow
        Dim BookDoc As BusinessLayer.CLS_Book_Document
        ' This line runs before the Try, so if pParent has no grData member the late-bound error
        ' reaches the caller and no message box is shown.
        Dim grid As DataGridView = pParent.grData

        Try
            Dim dtD As DataTable
            Dim drD, dr As DataRow
            Dim numDocto As String

            ' This document object uses numbering 1. Row 0 of its dtEnc header supplies the second
            ' filter value of the query built below; if dtEnc has no rows, that lookup throws and
            ' the Catch handles it.
            BookDoc = New BusinessLayer.CLS_Book_Document(New BusinessLayer.CLS_Book().GetBook(ResourceStrings.a(1443274588)))
            With BookDoc
                .SetNumDocto(1)
            End With

            ' This is a nested late-bound get, with the last argument passed as an index or
            ' parameter. If the result is Nothing, ToString throws into the Catch.
            numDocto = CallByName(CallByName(pParent, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443336740)).ToString.Trim
            ' If the number is blank, or the user answers No, the grid is left untouched and the
            ' function still returns True.
            If numDocto.Trim <> String.Empty Then
                If MsgBox(String.Format("Se encontró el procedimiento Nro {0}, agregarlo como hijo del módulo actual ?", numDocto.Trim), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Both values are placed inside quoted SQL literals, so each single quote is
                    ' doubled. For example, O'B becomes O''B.
                    Dim bkPRC As New DataLayer.Datasets.CLS_BookDataset(ResourceStrings.a(1443251154), String.Format(ResourceStrings.a(1443336812), ResourceStrings.a(1443248708), numDocto.Replace("'", "''"), ResourceStrings.a(1443273334), BookDoc.dtEnc.Rows(0).Item(ResourceStrings.a(1443274598)).ToString.Replace("'", "''")))
                    Dim BookPRC As New BusinessLayer.CLS_Book_Document(New BusinessLayer.CLS_Book().GetBook(ResourceStrings.a(1443251154)))
                    ' Header row 0 of the query result must exist. If the query matched nothing,
                    ' Rows(0) throws, the message is shown and the function returns False.
                    BookPRC.SetNumDocto(bkPRC.HeaderTable.Rows(0).Item(ResourceStrings.a(1443274705)))

                    ' The grid's DataSource is assigned late-bound, so it must actually be a
                    ' DataTable.
                    dtD = grid.DataSource

                    ' An empty filter and an empty sort with CurrentRows return every row that is
                    ' not already deleted. Delete removes rows that were only added, and marks
                    ' loaded rows as Deleted, so a later save can still see them as deletions.
                    rows = dtD.Select(String.Empty, String.Empty, DataViewRowState.CurrentRows)

                    If Not rows Is Nothing Then
                        If rows.Length > 0 Then
                            For i = 0 To rows.Length - 1 Step +1
                                rows(i).Delete()
                            Next
                        End If
                    End If

                    ' Each detail row of the referenced document becomes one new grid row. Two
                    ' columns are mapped to columns with different names, and one is copied to a
                    ' column of the same name.
                    For Each drD In BookPRC.dtDet.Rows
                        dr = dtD.NewRow
                        dr.Item(ResourceStrings.a(1443266744)) = drD.Item(ResourceStrings.a(1443273427))
                        dr.Item(ResourceStrings.a(1443266879)) = drD.Item(ResourceStrings.a(1443273450))
                        dr.Item(ResourceStrings.a(1443280265)) = drD.Item(ResourceStrings.a(1443280265))
                        ' A separate query runs for every detail row, filtered by equality on that
                        ' row's value with quotes doubled. Its header row 0 must exist, or the
                        ' whole import stops in the Catch.
                        Dim RrdP As New DataLayer.Datasets.CLS_BookDataset(ResourceStrings.a(1443336834), String.Format("{0} = '{1}'", ResourceStrings.a(1443270246), drD.Item(ResourceStrings.a(1443273450)).ToString.Replace("'", "''")))

                        dr.Item(ResourceStrings.a(1443274309)) = RrdP.HeaderTable.Rows(0).Item(ResourceStrings.a(1443254633))

                        Dim pasos As Double = 0
                        ' The ratio is computed only when the denominator column is positive;
                        ' otherwise it stays 0, which also avoids dividing by zero. Example: 7 / 3
                        ' = 2.333333… is rounded to 5 decimals, giving 2.33333. Math.Round uses
                        ' banker's rounding at exact midpoints.
                        If RrdP.HeaderTable.Rows(0).Item(ResourceStrings.a(1443254633)) > 0 Then
                            pasos = System.Math.Round((RrdP.HeaderTable.Rows(0).Item(ResourceStrings.a(1443254750)) / RrdP.HeaderTable.Rows(0).Item(ResourceStrings.a(1443254633))), 5)
                        End If
                        dr.Item(ResourceStrings.a(1443266671)) = pasos

                        ' The new rows are added after the deletions, so the bound grid ends up
                        ' showing only the imported rows.
                        dtD.Rows.Add(dr)
                    Next

                End If
            End If

            Return True
        Catch ex As Exception
            MsgBox(String.Format("Error al generar los cambios. {0}", ex.Message))
        End Try
    End Function

    Private Shared Function ApplyViewSettings(ByVal pParent As Object, ByVal pChildren As Object) As Boolean
        Dim numDocto As String

        Try
            Dim myDocNumDocto As String = String.Empty
            ' Every later call depends on this nested object, two member levels below pParent. If
            ' it is Nothing, the number stays empty and nothing else happens.
            If Not CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get) Is Nothing Then
                myDocNumDocto = CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443246581)).ToString.Trim
            End If
            If Not String.IsNullOrEmpty(myDocNumDocto) Then

                Dim dtMyDoc As DataTable = Nothing
                ' The SQL text is built by concatenating resource pieces around the document
                ' number, with quotes doubled. It runs against the system connection string.
                dtMyDoc = SqlHelper.ExecuteDatatable(ResourceStrings.a(1443247640) & ResourceStrings.a(1443247652) & myDocNumDocto.Replace("'", "''") & ResourceStrings.a(1443246087) & ResourceStrings.a(1443247685), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                If Not dtMyDoc Is Nothing Then
                    If dtMyDoc.Rows.Count > 0 Then

                        ' sDPT starts with the same value it is compared against below. If the
                        ' lookup table returns Nothing or no rows, the flag block still runs.
                        ' Otherwise only the Codigo of the row with the lowest Valor decides it.
                        Dim sDPT As String = ResourceStrings.a(1443267263)
                        Dim dtDPT As DataTable = Nothing

                        dtDPT = SqlHelper.ExecuteDatatable("SELECT * FROM DETALLE_PROCEDIMIENTO_TIPO ORDER BY Valor", LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                        If Not dtDPT Is Nothing Then
                            If dtDPT.Rows.Count > 0 Then
                                sDPT = dtDPT.Rows(0)("Codigo").ToString.Trim
                            End If
                        End If

                        If sDPT = ResourceStrings.a(1443267263) Then

                            numDocto = String.Empty
                            numDocto = dtMyDoc.Rows(0)(ResourceStrings.a(1443337002)).ToString.Trim

                            ' A blank field is mapped to the value tested first, so an empty field
                            ' behaves exactly like that case.
                            If numDocto.ToString.Trim = String.Empty Then
                                numDocto = ResourceStrings.a(1443272906)
                            End If

                            ' Each branch makes six calls: two methods, each applied to the same
                            ' three names. In the first case the first method gets False three
                            ' times and the second gets True three times. In the second case the
                            ' first method gets False, False, True and the second gets True, True,
                            ' False. In the third case the first method gets True, True, False and
                            ' the second gets False, False, True. Any other value makes no calls.
                            If numDocto = ResourceStrings.a(1443272906) Then
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443262371), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443262431), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443337107), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443262371), True)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443262431), True)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443337107), True)
                            ElseIf numDocto = ResourceStrings.a(1443337028) Then
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443262371), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443262431), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443337107), True)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443262371), True)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443262431), True)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443337107), False)
                            ElseIf numDocto = ResourceStrings.a(1443270527) Then
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443262371), True)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443262431), True)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443337036), CallType.Method, ResourceStrings.a(1443337107), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443262371), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443262431), False)
                                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443337107), True)
                            End If
                        End If

                        ' This check runs whenever the document row exists, whatever the sDPT
                        ' result. Any of the three type values triggers the same two-string call.
                        Dim tipoDocto As String = String.Empty
                        tipoDocto = dtMyDoc.Rows(0)(ResourceStrings.a(1443247740)).ToString.Trim
                        If tipoDocto = ResourceStrings.a(1443247725) Or tipoDocto = ResourceStrings.a(1443247765) Or tipoDocto = ResourceStrings.a(1443247773) Then
                            CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443247901), ResourceStrings.a(1443247749))
                        End If
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            ' On failure the message is shown and the function returns False. Settings already
            ' applied before the error are not undone.
            MessageBox.Show(String.Format("Error {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' The presence check uses the same nested member as ApplyViewSettings. The read and the write
    ''' both go through the member resolved by the middle name.
    ''' </summary>
    Private Shared Function ReadDocumentValue(ByVal pParent As Object, ByVal pChildren As Object) As Boolean
        Dim valor As String

        Try
            valor = String.Empty
            If Not CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443246557), CallType.Get) Is Nothing Then
                valor = CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443337122), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443337178)).ToString.Trim
            End If
            ' Only a non-blank value is written back, under a fixed first argument. A missing or
            ' blank value leaves the object unchanged and still returns True.
            If Not String.IsNullOrEmpty(valor) Then
                CallByName(CallByName(CallByName(pParent, ResourceStrings.a(1443246503), CallType.Get), ResourceStrings.a(1443337122), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443337161), valor)
            End If
            Return True
        Catch ex As Exception
            ' The error text comes from a resource format string, with the exception message as
            ' argument {0}.
            MessageBox.Show(String.Format(ResourceStrings.a(1443337188), ex.Message))
        End Try
    End Function

End Class
