' Checks the user and pay code typed on a voucher form against the Employee table. It then loads
' the matching pay document header into the form's header fields and builds the item grid from
' period history totals. The form is read and written late-bound through its txtEnc, chkEnc and
' dgItemsGridView members, and every query runs through SqlHelper on the system connection string.
' The Boolean result is False after a failed check or a caught exception, and True otherwise,
' including after the missing-user message; messages are shown to the user in Spanish.
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook

Partial Public Class xBook
    ''' <summary>
    ''' Form is typed as Object, so every member access on it is resolved at run time. ConfigData is
    ''' used only to pass on to CalculateLineTotals at the end.
    ''' </summary>
    Private Shared Function ProcessBookDocument(ByVal Form As Object, ByVal ConfigData As Object) As Boolean
        Dim dt_Pay As New DataTable
        Dim dt_USU As New DataTable
        Dim book As BusinessLayer.CLS_Book_Document
        Dim strUSU As String
        Dim NumUsers As Integer
        Dim dTable As DataTable
        Dim strUserName As String
        Dim dataSt As New DataTable
        Dim strPayId As String
        Dim DocNo As Integer = 0
        Dim dRows() As DataRow
        Dim Total_Period As Double
        Dim Total_Credit As Double
        Dim Total_Debit As Double
        Dim NOMBRE_COMPLETO As String = String.Empty

        Dim dr As DataRow, dr2 As DataRow
        Dim tblRow As Integer, rowIndex As Integer
        Dim dtgd As New DataGridView
        Dim docDoc As BusinessLayer.CLS_Book_Document
        Dim dataTbl As New DataTable
        Dim isInTheGrid As Boolean = False

        Dim driver As DataTable
        ' This assignment sits before the Try, so a form without dgItemsGridView raises to the
        ' caller instead of showing the error message below.
        dtgd = Form.dgItemsGridView
        Try

            ' The list of active, non-deleted employees only serves as a guard: the rest runs only
            ' when at least one exists and the first row has a non-blank Code.
            dataTbl = SqlHelper.ExecuteDatatable("SELECT Code, Name FROM Employee WHERE Active = 1 and Deleted = 0", CONFIG.SystemConnectionString)
            If dataTbl IsNot Nothing Then
                'And then test the Length / Count
                If dataTbl.Rows.Count > 0 AndAlso Not dataTbl.Rows(0)("Code").ToString.Trim = String.Empty Then
                    ' The employee-type book is opened at document number 1, and its first header
                    ' row supplies Empl_Code and Created_By_ID for the user check. If that header
                    ' has no rows, the IndexOutOfRange error is caught below and the method
                    ' returns False.
                    book = New BusinessLayer.CLS_Book_Document(New BusinessLayer.CLS_Book().GetBook(BusinessLayer.CLS_Book_Item.ACC_EMP_TYPE_ID))
                    book.SetNumDocto(1)
                    strUSU = Form.txtEnc.GetValue("Link_User").ToString.Trim

                    ' A blank user link shows an information message but returns True, so the
                    ' caller does not treat it as a failure.
                    If strUSU = String.Empty Or strUSU = "" Then
                        MessageBox.Show("No Existe la Persona que Registró la Comprobante, Introduzca el código de la Persona", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return True
                    End If

                    ' Or evaluates both comparisons. When neither header field equals the user
                    ' link, control falls through to the final Return True.
                    If book.dtEnc.Rows(0)("Empl_Code") = strUSU Or book.dtEnc.Rows(0)("Created_By_ID") = strUSU Then
                        strPayId = Form.txtEnc.GetValue("Pay_Code").ToString.Trim
                        If strPayId <> String.Empty AndAlso strPayId <> String.Empty Then
                            NumUsers = 0
                            ' When an item is selected in chkEnc, its value is taken as an
                            ' employee Code and that employee's user_id must equal the pay code.
                            ' Example: selected 12 with user_id "ana" and pay code "ana" returns
                            ' True. Pay code "luis" sets the field to "ana", shows the message and
                            ' returns False. If no employee row is found, control goes on to the
                            ' document lookup.
                            If Form.chkEnc.SelectedItem.Value <> String.Empty Then
                                dTable = New DataTable()
                                ' A non-numeric selected value makes Convert.ToInt32 throw, which
                                ' the Catch turns into a False result.
                                NumUsers = Convert.ToInt32(Form.chkEnc.SelectedItem.Value)
                                dTable = SqlHelper.ExecuteDatatable(String.Format("SELECT user_id, Name, Last_Name FROM Employee WHERE Code = {0} and Active = 1 and Deleted = 0", NumUsers), CONFIG.SystemConnectionString)
                                If Not dTable Is Nothing AndAlso dTable.Rows.Count > 0 Then
                                    Form.txtEnc.SetValue("Pay_Code", dTable.Rows(0)(0).ToString)  'BUSCA USUARIO DEL EMPLEADO
                                    If dTable.Rows(0)(0).ToString <> strPayId Then
                                        MsgBox("El Código del Cajero Debe de ser : " & dTable.Rows(0)(0).ToString)
                                        Return False
                                    End If
                                    If dTable.Rows(0)(0).ToString = strPayId Then
                                        Return True
                                    End If
                                End If
                            Else
                                ' With nothing selected, the pay code must occur as a substring of
                                ' some user_id (CHARINDEX), with single quotes doubled. Example:
                                ' "an" matches "ana". AndAlso skips the TOP 1 query when the count
                                ' is zero.
                                DocNo = SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(Code) FROM Employee WHERE CHARINDEX('{0}', user_id) > 0", strPayId.ToString.Replace("'", "''")), CONFIG.SystemConnectionString)
                                If Not (DocNo > 0 AndAlso CInt(SqlHelper.ExecuteScalar(String.Format("SELECT TOP 1 Code FROM Employee WHERE CHARINDEX('{0}', user_id) > 0", strPayId.Replace("'", "''")), CONFIG.SystemConnectionString)) > 0) Then
                                    MsgBox("No existe el código de usuario")
                                    Return False
                                End If
                            End If

                            ' DocNo is reused here to hold the document id that the scalar
                            ' database function returns for the pay code, implicitly converted to
                            ' Integer.
                            DocNo = SqlHelper.ExecuteScalar(String.Format("SELECT [dbo].fun_xBook_GetDoc_ID('{0}')", strPayId.Replace("'", "''")), CONFIG.SystemConnectionString)
                            ' The two empty literals add no separator, so "Ana" and "Ruiz" give
                            ' "AnaRuiz".
                            dataSt = SqlHelper.ExecuteDatatable(String.Format("SELECT Name + '' + '' + Last_Name FROM Employee WHERE Active = 1 and Deleted = 0 AND Pay_Code = '{0}'", DocNo), CONFIG.SystemConnectionString)
                            If dataSt IsNot Nothing AndAlso dataSt.Rows.Count > 0 Then
                                ' A NULL name becomes an empty string, so the comparison with
                                ' "return" in the grid loop never meets DBNull.
                                NOMBRE_COMPLETO = IIf(IsDBNull(dataSt.Rows(0)(0)), String.Empty, dataSt.Rows(0)(0).ToString) 'BUSCA USUARIO DEL EMPLEADO
                            End If
                            ' The pay book is opened at DocNo, and its header row fills the form
                            ' fields below.
                            docDoc = New BusinessLayer.CLS_Book_Document(New BusinessLayer.CLS_Book().GetBook(BusinessLayer.CLS_Book_Item.PAY_BOOK_ID))
                            docDoc.SetNumDocto(DocNo)
                            If Not docDoc.dtEnc Is Nothing AndAlso docDoc.dtEnc.Rows.Count > 0 Then
                                ' Col1 to Col3 are always overwritten. Most of the following
                                ' account fields are filled only when blank, so values the user
                                ' typed are kept. Some form fields take a differently named source
                                ' column, such as PAY_Capital_Acc from PAY_Capital_Account.
                                Form.txtEnc.SetValue("Col1", docDoc.dtEnc.Rows(0)("Col1"))
                                Form.txtEnc.SetValue("Col3", docDoc.dtEnc.Rows(0)("Col3"))
                                Form.txtEnc.SetValue("Col2", docDoc.dtEnc.Rows(0)("Col2"))
                                If Form.txtEnc.GetValue("PAY_TYPE").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_TYPE", docDoc.dtEnc.Rows(0)("PAY_TYPE"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Cashiers_Code").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Cashiers_Code", docDoc.dtEnc.Rows(0)("PAY_Cashiers_Code"))
                                End If
                                If Form.txtEnc.GetValue("PAY_ACCOUNT").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_ACCOUNT", docDoc.dtEnc.Rows(0)("PAY_ACCOUNT"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Capital_Acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Capital_Acc", docDoc.dtEnc.Rows(0)("PAY_Capital_Account"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Fixed_Asset_Acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Fixed_Asset_Acc", docDoc.dtEnc.Rows(0)("PAY_Fixed_Asset_Acc"))
                                End If
                                ' Unlike its neighbours, PAY_DEPRE_Acc is overwritten even when
                                ' the form already holds a value.
                                Form.txtEnc.SetValue("PAY_DEPRE_Acc", docDoc.dtEnc.Rows(0)("PAY_DEPRE_Acc"))
                                If Form.txtEnc.GetValue("PAY_DEPRE_Ant_Acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_DEPRE_Ant_Acc", docDoc.dtEnc.Rows(0)("PAY_DEPRE_Ant_Acc"))
                                End If
                                If Form.txtEnc.GetValue("Amort_Begin_Bal_Acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("Amort_Begin_Bal_Acc", docDoc.dtEnc.Rows(0)("Amort_Begin_Bal_Acc"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Monetary_Account").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Monetary_Account", docDoc.dtEnc.Rows(0)("PAY_Monetary_Account"))
                                End If
                                If Form.txtEnc.GetValue("PAY_CAJA_CHICA").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_CAJA_CHICA", docDoc.dtEnc.Rows(0)("PAY_CAJA_CHICA"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Provider_Acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Provider_Acc", docDoc.dtEnc.Rows(0)("PAY_Provider_Acc"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Exp_Acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Exp_Acc", docDoc.dtEnc.Rows(0)("PAY_Expense_Acc"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Cash_Acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Cash_Acc", docDoc.dtEnc.Rows(0)("PAY_Cash_Acc"))
                                End If
                                If Form.txtEnc.GetValue("PAY_Check_acc").ToString.Trim = "" Then
                                    Form.txtEnc.SetValue("PAY_Check_acc", docDoc.dtEnc.Rows(0)("PAY_Check_acc"))
                                End If

                                'GRID
                                driver = dtgd.DataSource
                                'Borrar la Grid
                                dRows = driver.Select(String.Empty, String.Empty, DataViewRowState.CurrentRows)
                                ' New grid rows are built only when the grid's data table has no
                                ' current rows, because the CurrentRows filter leaves out deleted
                                ' ones. Otherwise the existing rows are only totalled below.
                                If dRows.Count() = 0 Then
                                    If dRows IsNot Nothing AndAlso dRows.Length > 0 Then
                                        For Each dr In dRows
                                            dr.Delete()
                                        Next
                                    End If

                                    'Insercion en el grid X Linea o Periodo
                                    strUserName = String.Format("SELECT Col10 AS 'Periodo', Col15 AS 'Area', SUM (Col13) AS 'Dias_Pagados', SUM (Col18) AS 'Dias_del_Periodo', COUNT (1) AS 'Num_Dias'  FROM Histories_Dtl " & _
                                                         "GROUP BY Col10, Col15 HAVING Col10 = {0}", DocNo)
                                    dt_Pay = New DataTable
                                    ' The query groups Histories_Dtl by period and area and keeps
                                    ' only the group whose period equals DocNo.
                                    dt_Pay = SqlHelper.ExecuteDatatable(strUserName, CONFIG.SystemConnectionString)
                                    If dt_Pay IsNot Nothing AndAlso dt_Pay.Rows.Count > 0 Then
                                        For tblRow = 0 To dt_Pay.Rows.Count - 1
                                            dr2 = driver.NewRow
                                            dr2("Col08") = dt_Pay.Rows(tblRow)("Col08")
                                            ' When the employee's full name is the literal text
                                            ' "return", Col08 is taken from Col02 instead.
                                            If NOMBRE_COMPLETO = "return" Then
                                                dr2("Col08") = dt_Pay.Rows(tblRow)("Col02")
                                            End If
                                            dr2("Col15") = dt_Pay.Rows(tblRow)("Col15")
                                            dr2("Col11") = dt_Pay.Rows(tblRow)("Col11")
                                            dr2("Col10") = dt_Pay.Rows(tblRow)("Col10")
                                            dr2("Col13") = dt_Pay.Rows(tblRow)("Col13")
                                            dr2("Col18") = dt_Pay.Rows(tblRow)("Col18")
                                            ' Example: Col13 = 50, Col10 = 2 and Col08 = 30 give
                                            ' Total_Period = 0.5 × 2 × 30 = 30 and Total_Debit = 2
                                            ' × 30 = 60. Total_Credit follows the same formula
                                            ' using Col18.
                                            dr2("Total_Period") = ((dt_Pay.Rows(tblRow)("Col13") / 100) * dr2("Col10")) * dr2("Col08")
                                            dr2("Total_Credit") = ((dt_Pay.Rows(tblRow)("Col18") / 100) * dr2("Col10")) * dr2("Col08")
                                            dr2("Total_Debit") = dr2("Col10") * dr2("Col08")
                                            'Se evalua en los item de la grid para ver si se le tiene que insertae el Periodo
                                            isInTheGrid = False
                                            ' Rows are merged by the Col15 area value. Every grid
                                            ' row with the same area gets the new quantity and
                                            ' totals added, so existing Col08 10 plus new 5
                                            ' becomes 15. If several rows share the area, each one
                                            ' is increased.
                                            For rowIndex = 0 To dtgd.Rows.Count - 1
                                                'Se suma al existente el par de periodo y tipo de Contrato
                                                If dtgd.Rows(rowIndex).Cells("Col15").Value = dr2("Col15") Then
                                                    dtgd.Rows(rowIndex).Cells("Col08").Value = CType(dtgd.Rows(rowIndex).Cells("Col08").Value.ToString, Double) + CType(dr2("Col08").ToString, Double)
                                                    dtgd.Rows(rowIndex).Cells("Total_Period").Value = CType(dtgd.Rows(rowIndex).Cells("Total_Period").Value.ToString, Double) + CType(dr2("Total_Period").ToString, Double)
                                                    dtgd.Rows(rowIndex).Cells("Total_Credit").Value = CType(dtgd.Rows(rowIndex).Cells("Total_Credit").Value.ToString, Double) + CType(dr2("Total_Credit").ToString, Double)
                                                    dtgd.Rows(rowIndex).Cells("Total_Debit").Value = CType(dtgd.Rows(rowIndex).Cells("Total_Debit").Value.ToString, Double) + CType(dr2("Total_Debit").ToString, Double)
                                                    isInTheGrid = True
                                                End If
                                            Next

                                            If isInTheGrid = False Then
                                                ' A row is added only when no grid row had its area
                                                ' and its Col08 is positive, so unmatched rows with
                                                ' zero or negative quantity are dropped.
                                                If dr2("Col08") > 0 Then
                                                    driver.Rows.Add(dr2)
                                                End If
                                            End If
                                        Next 'tblRow
                                    End If
                                End If

                                ' The totals are summed over every row of the grid's data table.
                                ' They then overwrite three of the account fields loaded above:
                                ' debit into PAY_Fixed_Asset_Acc, period into PAY_Capital_Acc and
                                ' credit into PAY_Cash_Acc. CDbl on a NULL total throws and ends
                                ' in the Catch.
                                Total_Period = 0.0
                                Total_Credit = 0.0
                                Total_Debit = 0.0
                                For Each dr In driver.Rows
                                    Total_Debit += CDbl(dr("Total_Debit"))
                                    Total_Credit += CDbl(dr("Total_Credit"))
                                    Total_Period += CDbl(dr("Total_Period"))
                                Next
                                Form.txtEnc.SetValue("PAY_Fixed_Asset_Acc", Total_Debit)
                                Form.txtEnc.SetValue("PAY_Capital_Acc", Total_Period)
                                Form.txtEnc.SetValue("PAY_Cash_Acc", Total_Credit)
                                ' CalculateLineTotals runs only after the header totals are
                                ' written.
                                CalculateLineTotals(Form, ConfigData)

                                Return True
                            End If
                            ' This is reached when the pay document has no header row. The
                            ' method then returns False.
                            MsgBox("El Código o Número de Periodo: " & strPayId)
                            Return False
                        End If
                    End If
                End If
            End If
            ' This is reached when there is no usable employee, the user does not match the book
            ' header, or the pay code is blank. All three cases count as success.
            Return True

        Catch ex As Exception
            ' Any exception, whether from conversion, a missing column or SQL, shows this message
            ' and leads to the False return after the Try.
            MsgBox("Error: No se Puede encontrar el Codigo del Usuario:" & vbNewLine & ex.Message)
        End Try
        Return False
    End Function

End Class
