' Validates quantities typed into a measurements grid of the xBook form. Each shared function
' takes the edited row as sender and the grid as bin, and returns whether the edit is accepted.
' ValidateContractedQuantity acts only when the row's item code matches the first header row of
' the book's measurement-edition document; it rejects negative or excessive contracted quantities
' and otherwise recomputes the row's document quantity and balance. ValidateQuantity rejects a
' measured balance that is zero or less. Both accept the edit when bin is not a grid, and both
' show any exception in a message box and then return False.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Seguranca.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Titulos.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Titulos.DataContract
Imports LORVAVEX.MINETRA.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Patrimonio.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DataContract
Imports LORVAVEX.MINETRA.LOGIC.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Custos.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Seguros_Fianças.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.BLToa

Partial Public Class xBook
    Inherits FormBase
#Region "Total Contratado pode ser maior que o Saldo em Edição"
    ''' <summary>
    ''' Reads its key from sender but all quantities from the grid's current row, so the two are
    ''' expected to be the same row. Whenever one of the nested conditions below fails, it returns
    ''' True and the edit is accepted unchecked.
    ''' </summary>
    Private Shared Function ValidateContractedQuantity(ByVal sender As Object, ByVal bin As Object) As Boolean
        Dim dgv As DataGridView
        Try
            ' A bin that cannot be cast to DataGridView skips validation and accepts the edit.
            dgv = CType(bin, DataGridView)
        Catch ex As Exception
            Return True
        End Try

        Try

            Dim dtEncDetalheSE As DataTable = New DataTable()
            Dim dtDetalhesSE As DataTable = New DataTable()

            Dim strCod As String
            strCod = sender.Cells("COD_EMD_ITEM_TAB").Value.ToString().Trim()

            Dim BookDocumentSE As CLS_Book_Document

            ' Loads the book for cod_bok again on every call and selects the measurement-edition
            ' document, whose dtEnc holds the header rows.
            BookDocumentSE = New CLS_Book_Document((New CLS_Book()).GetBook(cod_bok))

            BookDocumentSE.SetNumDocto(enuBook_Document.EDICAO_MEDICOES)

            If BookDocumentSE.dtEnc IsNot Nothing Then

                If BookDocumentSE.dtEnc.Rows.Count > 0 Then
                    ' Only the first header row is compared, so an item whose code differs is
                    ' accepted without checks.
                    If BookDocumentSE.dtEnc.Rows(0)("cod_doc_ate") = strCod Then
                        ' When the contracted-quantity column is hidden, nothing is validated.
                        If dgv.Columns("QTD_CTR_DOC_ATE").Visible = True Then
                            If Not String.IsNullOrEmpty(Convert.ToString(dgv.CurrentRow.Cells("QTD_CTR_DOC_ATE").Value)) Then
                                If Not dgv.CurrentRow.Cells("QTD_CTR_DOC_ATE").Value.ToString().Trim() = String.Empty Then
                                    If Not String.IsNullOrEmpty(Convert.ToString(dgv.CurrentRow.Cells("SLD_MED_ITE_ATE").Value)) Then
                                        If Not dgv.CurrentRow.Cells("SLD_MED_ITE_ATE").Value.ToString().Trim() = String.Empty Then
                                            Dim qtdCtrDocSE As Double = 0
                                            Dim qtdCtrItemSE As Double = 0
                                            Dim qtdCtrTatualSE As Double = 0
                                            Dim qtdSaldoTotalSE As Double = 0

                                            ' The cell value is converted implicitly to Double, so
                                            ' non-numeric text throws and lands in the Catch.
                                            qtdCtrDocSE = dgv.CurrentRow.Cells("QTD_CTR_DOC_ATE").Value

                                            If qtdCtrDocSE < 0 Then
                                                MsgBox("Não é permitido valor negativo", MsgBoxStyle.OkOnly)
                                                Return False
                                            Else
                                                qtdCtrItemSE = dgv.CurrentRow.Cells("SLD_MED_ITE_ATE").Value
                                                qtdCtrTatualSE = dgv.CurrentRow.Cells("QTD_CTR_TIT_ATU").Value
                                                ' Example: with QTD_CTR_TIT_ATU at 100, entering 120
                                                ' is rejected and the cell reverts to the
                                                ' SLD_MED_ITE_ATE value. Entering 30 sets
                                                ' QTD_DOC_ATU to 30 and SLD_DOC_ATU to 70. Entering
                                                ' exactly 100 is allowed and leaves a balance of 0.
                                                If qtdCtrDocSE > qtdCtrTatualSE Then
                                                    MsgBox("O quantitativo informado não pode ser maior que " + qtdCtrTatualSE.ToString(), MsgBoxStyle.OkOnly)
                                                    dgv.CurrentRow.Cells("QTD_CTR_DOC_ATE").Value = qtdCtrItemSE
                                                    Return False
                                                Else
                                                    dgv.CurrentRow.Cells("QTD_DOC_ATU").Value = qtdCtrDocSE
                                                    dgv.CurrentRow.Cells("SLD_DOC_ATU").Value = qtdCtrTatualSE - qtdCtrDocSE
                                                End If

                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        End If

                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' After the message the function reaches End Function without a Return, so it yields
            ' the Boolean default False and the edit is refused.
            MsgBox(String.Format("ValidarMedidasContratadasNaTratativaSaldoEdicao: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Checks only the measured balance cell of the current row, and accepts the edit when that
    ''' cell is empty or blank.
    ''' </summary>
    Private Shared Function ValidateQuantity(ByVal sender As Object, ByVal bin As Object) As Boolean
        Dim dgv As DataGridView
        Try
            dgv = CType(bin, DataGridView)
        Catch ex As Exception

            Return True
        End Try

        Try

            If Not String.IsNullOrEmpty(Convert.ToString(dgv.CurrentRow.Cells("SLD_MED_ITE_ATE").Value)) Then
                If Not dgv.CurrentRow.Cells("SLD_MED_ITE_ATE").Value.ToString.Trim() = String.Empty Then
                    ' Zero itself is rejected: 0 or -2 both trigger the message, while 0.5 passes.
                    If dgv.CurrentRow.Cells("SLD_MED_ITE_ATE").Value <= 0 Then
                        MsgBox("Não é permitido valor menor ou igual a zero", MsgBoxStyle.OkOnly)
                        dgv.CurrentRow.Cells("SLD_MED_ITE_ATE").Value = 0
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' Like the other validator, it falls through to End Function after reporting and so
            ' returns False.
            MsgBox(String.Format("ValidarMedidasNoCriterioNaTratativa: {0}", ex.Message))
        End Try

    End Function
#End Region
End Class
