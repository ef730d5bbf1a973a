' Fills and recalculates document header values held by a late-bound object passed in as V2. Every
' read makes two CallByName steps: it fetches a property from V2 named by a resource string, then
' calls an indexed getter on that result with another resource-string key. Every write calls a
' method on the same object with a key and a value. LoadBookHeader copies five columns of a
' looked-up header row into that object, and CalculateLineTotals derives discount, tax, total and
' balance from the values stored there. One key written by LoadBookHeader is the same key
' CalculateLineTotals reads into dblIvaPorc, so running the load first supplies that rate.
Partial Public Class xBook


    ''' <summary>
    ''' Reads the header amounts, computes discount, tax and total, writes them back, then derives
    ''' and writes the balance. Returns True when every step completes; any exception not caught
    ''' locally shows a message and the function falls through to False.
    ''' </summary>
    Private Shared Function CalculateLineTotals(ByVal V2 As Object, ByVal V3 As Object) As Boolean
        '-------------------------------------------------------------------------------------------------------
        'Procedimiento   : F9_MontosGlobales.
        'Descripcion     : Procedimiento que inicializa los valores SubTotal con la informacion del Encabezado del Documento
        '                  para las demas formas que realizan calculos dependientes del SubTotal.
        '-------------------------------------------------------------------------------------------------------

        Try
            Dim dblSubTotal As Double = 0
            Dim dblIvaPesos As Double = 0
            Dim dblTotalb As Double = 0
            Dim dblDescPesos As Double = 0
            Dim dblIvaPorc As Double = 0
            Dim dblOtrosCostosb As Double = 0
            ' The discount type, discount value and tax type have no Try of their own, so a
            ' missing value (ToString on Nothing) or, for dblDescPor, text that is not numeric
            ' goes straight to the outer handler.
            Dim strTipoDescuento As String = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249324)).ToString.Trim
            Dim dblDescPor As Double = 0
            ' The trimmed string is converted implicitly to Double through late binding, so "12.5"
            ' becomes 12.5.
            dblDescPor = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249368)).ToString.Trim
            Dim strTipoIva As String = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249427)).ToString.Trim
            ' Each of these four amounts has its own Try, so a value that is absent or not numeric
            ' becomes 0 and does not abort the whole calculation.
            Try
                dblSubTotal = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249441)).ToString.Trim
            Catch ex As Exception
                dblSubTotal = 0
            End Try
            Try
                dblOtrosCostosb = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443274246)).ToString.Trim
            Catch ex As Exception
                dblOtrosCostosb = 0
            End Try
            Try
                dblIvaPorc = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443243444)).ToString.Trim
            Catch ex As Exception
                dblIvaPorc = 0
            End Try
            Try
                dblIvaPesos = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443243419)).ToString.Trim
            Catch ex As Exception
                dblIvaPesos = 0
            End Try
            ' The discount type chooses the formula: the first case means no discount, the second
            ' a percentage of the subtotal (1000 at 10 gives 100), and the third a fixed amount
            ' taken directly from dblDescPor. Any other value leaves dblDescPesos at 0.
            Select Case strTipoDescuento
                Case ResourceStrings.GetString(1443273403)
                    dblDescPesos = 0
                Case ResourceStrings.GetString(1443247725)
                    dblDescPesos = dblSubTotal * (dblDescPor / 100)
                Case ResourceStrings.GetString(1443247765)
                    dblDescPesos = dblDescPor
            End Select
            ' For this tax type, the tax amount read earlier is replaced by the rate applied to
            ' the discounted subtotal, for example (1000 - 100) * 16 / 100 = 144.
            If strTipoIva = ResourceStrings.GetString(1443247725) Then 'Los Precion de IVA Son Incluidos 
                dblIvaPesos = (dblSubTotal - dblDescPesos) * (dblIvaPorc / 100)
                ' Calls a method with the tax key and True, so the object records that the tax was
                ' recomputed here.
                CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443272861), CallType.Method, ResourceStrings.GetString(1443243419), True)
            ElseIf (strTipoIva = ResourceStrings.GetString(1443247773)) Then 'Los Precion de IVA No Son Incluidos La Opcion by Default Cuando No es Seleccioanda
                CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443272861), CallType.Method, ResourceStrings.GetString(1443243419), False)
            End If
            ' Continuing the example, with other costs of 50 the total is 1000 + 144 - 100 + 50 =
            ' 1094.
            dblTotalb = dblSubTotal + dblIvaPesos - dblDescPesos + dblOtrosCostosb
            ' Subtotal, discount, tax and total are rounded to five decimals and stored as text.
            CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443249441), Math.Round(dblSubTotal, 5).ToString)
            CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443249501), Math.Round(dblDescPesos, 5).ToString)
            CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443243419), Math.Round(dblIvaPesos, 5).ToString)
            CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443249527), Math.Round(dblTotalb, 5).ToString)
            ' Reads back the total that was just written, so the balance starts from the rounded
            ' stored value and not from dblTotalb.
            Dim dblTotalDocto As Double = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249527))
            ' IIf evaluates both branches, so the getter runs twice whatever the outcome. An empty
            ' value maps to 0 before any conversion is attempted on the empty string.
            Dim dblRetFuenteB As Double = IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249506)))), 0, CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249506)))
            Dim dblRetIvaB As Double = IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249559)))), 0, CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249559)))
            Dim dblRetIcaB As Double = IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249560)))), 0, CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249560)))
            Dim dblAnticipo As Double = IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249547)))), 0, CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249547)))
            Dim dblBonos As Double = IIf(String.IsNullOrEmpty(CStr(CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249574)))), 0, CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443249574)))
            ' With deductions of 20, 10 and 5, an advance of 100 and no bonuses, the balance is
            ' 1094 - 135 = 959. Unlike the other amounts, it is written without rounding.
            Dim dblSaldo As Double = dblTotalDocto - dblRetFuenteB - dblRetIvaB - dblRetIcaB - dblAnticipo - dblBonos
            CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443249621), dblSaldo.ToString)
            Return True
        Catch ex As Exception
            ' After the message the function returns False.
            MsgBox(String.Format(ResourceStrings.GetString(1443251074), ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Looks up a header row by the key stored in V2 and copies five of its columns back into V2.
    ''' Returns True when nothing needs loading or the copy succeeds. Returns False when no row is
    ''' found or an exception occurs.
    ''' </summary>
    Private Shared Function LoadBookHeader(ByVal V2 As Object, ByVal V3 As Object) As Boolean
        '-----------------------------------------------------------------
        ' Definición actual de la Forma Movimientos.vb
        '-----------------------------------------------------------------
        ' Consulta la Informacion del Intercambio 
        ' relacionado a a estructura del intercambio

        ' Estabecido en BD
        '------------------
        Try

            Dim Sel As String

            Sel = CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443273238), CallType.Get, ResourceStrings.GetString(1443254771)).ToString.Trim
            Dim Numdocto As Integer
            ' An empty key skips the lookup entirely and still counts as success.
            If Sel <> String.Empty Then
                Dim oBook As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.GetString(1443274588)))
                ' Numdocto is read only after SetNumDocto(1) has been called. Rows(0) throws if
                ' dtEnc has no rows, and that exception goes to the outer handler.
                oBook.SetNumDocto(1)
                Numdocto = oBook.dtEnc.Rows(0)(ResourceStrings.GetString(1443274598))
                ' The dataset query is built by formatting a resource template with the key Sel
                ' and the document number.
                Dim oDown As New CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset(ResourceStrings.GetString(1443251154), String.Format(ResourceStrings.GetString(1443251145), Sel, Numdocto.ToString))
                If oDown.HeaderTable IsNot Nothing AndAlso oDown.HeaderTable.Rows.Count > 0 Then
                    ' Each of these writes uses the same resource string both as the source column
                    ' name and as the target key, taking values from the first returned row only.
                    CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443249030), oDown.HeaderTable.Rows(0)(ResourceStrings.GetString(1443249030)))
                    CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443243380), oDown.HeaderTable.Rows(0)(ResourceStrings.GetString(1443243380)))
                    CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443250201), oDown.HeaderTable.Rows(0)(ResourceStrings.GetString(1443250201)))
                    CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443274528), oDown.HeaderTable.Rows(0)(ResourceStrings.GetString(1443274528)))
                    CallByName(CallByName(V2, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443243444), oDown.HeaderTable.Rows(0)(ResourceStrings.GetString(1443243444)))
                    Return True
                Else
                    ' When the lookup returns no table or no rows, a message is shown and the
                    ' caller gets False.
                    MsgBox(ResourceStrings.GetString(1443250187))
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ' After this message the function falls through and returns False.
            MsgBox(String.Format(ResourceStrings.GetString(1443250267), ex.Message))
        End Try


    End Function

End Class
