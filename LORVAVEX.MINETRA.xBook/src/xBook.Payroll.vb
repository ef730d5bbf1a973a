' Recalculates a payroll record's derived amounts in place, reading every input from and writing
' every result back to an object reached through late-bound CallByName calls on context.
' RecalculateTotals reads a deduction type, value and formula plus several balances, computes
' IB_IS, LI and VT, and stores them rounded. It then reads VT back with five more amounts to
' compute and store TTA. Its Boolean result reports whether the whole sequence finished; an
' exception shows a message box instead of propagating.
#Region "45, 113, 162 - NOMINA"
Partial Public Class xBook

#Region "135 - Nomina"

#Region "Empleado"

    ''' <summary>
    ''' Returns True only when every read, calculation and write below completes; any exception not
    ''' caught locally ends up in the outer handler and yields False.
    ''' </summary>
    Private Shared Function RecalculateTotals(ByVal context As Object, ByVal data As Object) As Boolean

        Dim VT As Double = 0
        ' Result flag, set to True only as the last step of the Try block.
        Dim JV As Boolean = False

        Try

            Dim MD As Double = 0
            Dim LI As Double = 0
            Dim IB_IS As Double = 0
            Dim AR As Double = 0

            Dim SaldoActual As Double = 0
            ' These three reads have no local handler, so a missing value, or a _valorImpDeduccion
            ' that cannot convert to Double, aborts the whole recalculation through the outer
            ' Catch.
            Dim _idImpDeduccion As String = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249324)).ToString.Trim
            Dim _valorImpDeduccion As Double = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249368)).ToString.Trim
            Dim _formulaImpDeduccion As String = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249427)).ToString.Trim

            ' Each of the four balances is read in its own Try, so an unreadable or non-numeric
            ' value becomes 0 instead of failing the recalculation.
            Try
                SaldoActual = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249441)).ToString.Trim()
            Catch ex As Exception
                SaldoActual = 0
            End Try

            Try
                AR = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443274246)).ToString.Trim()
            Catch ex As Exception
                AR = 0
            End Try

            Try
                MD = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249411)).ToString.Trim()
            Catch ex As Exception
                MD = 0
            End Try

            Try
                LI = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249470)).ToString.Trim()
            Catch ex As Exception
                LI = 0
            End Try

            'IB_IS
            Select Case _idImpDeduccion
                ' If _idImpDeduccion matches none of the three keys, IB_IS keeps its initial 0. In
                ' the second case, a SaldoActual of 1000 and a _valorImpDeduccion of 10 give IB_IS
                ' = 1000 * 0.10 = 100. In the third case, the value is taken as a fixed amount.
                Case ResourceStrings.a(1443273403)
                    IB_IS = 0
                Case ResourceStrings.a(1443247725)
                    IB_IS = SaldoActual * (_valorImpDeduccion / 100)
                Case ResourceStrings.a(1443247765)
                    IB_IS = _valorImpDeduccion
            End Select

            'VT
            Select Case _formulaImpDeduccion
                ' Only this case overwrites the LI read earlier. Continuing the example with MD =
                ' 5, LI = (1000 - 100) * 0.05 = 45. Every case also calls a member keyed to LI
                ' with a flag, which is False only for the second formula key.
                Case ResourceStrings.a(1443247725)
                    LI = (SaldoActual - IB_IS) * (MD / 100)
                    CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443249470), True)
                Case ResourceStrings.a(1443247773)
                    CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443249470), False)
                Case Else
                    CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443272861), CallType.Method, ResourceStrings.a(1443249470), True)
            End Select

            ' With the numbers above and AR = 0, VT = 1000 + 45 - 100 + 0 = 945.
            VT = SaldoActual + LI - IB_IS + AR

            ' Results are rounded to five decimals and written back as strings.
            CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249441), Math.Round(SaldoActual, 5).ToString)
            CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249501), Math.Round(IB_IS, 5).ToString)
            CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249470), Math.Round(LI, 5).ToString)
            CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249527), Math.Round(VT, 5).ToString)

            ' Reads back the same key just written with VT, so ISLR is the rounded VT after a
            ' string round trip. Unlike the reads below, it has no empty-string guard.
            Dim ISLR As Double = CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249527))
            ' IIf evaluates both branches, so each getter runs twice. An empty or null value
            ' becomes 0 and is never converted.
            Dim VE As Double = IIf(String.IsNullOrEmpty(CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249506))), 0, CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249506)))
            Dim EMB As Double = IIf(String.IsNullOrEmpty(CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249559))), 0, CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249559)))
            Dim SSO As Double = IIf(String.IsNullOrEmpty(CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249560))), 0, CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249560)))
            Dim SVSSS As Double = IIf(String.IsNullOrEmpty(CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249547))), 0, CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249547)))
            Dim RPE As Double = IIf(String.IsNullOrEmpty(CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249574))), 0, CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443249574)))

            'TTA
            Dim TTA As Double = ISLR - VE - EMB - SSO - SVSSS - RPE

            ' TTA is stored without the five-decimal rounding applied to the other results.
            CallByName(CallByName(context, ResourceStrings.a(1443272486), CallType.Get), ResourceStrings.a(1443281434), CallType.Method, ResourceStrings.a(1443249621), TTA.ToString())

            JV = True

        Catch ex As Exception
            ' Reports the exception message through a formatted string and falls through to return
            ' False.
            MsgBox(String.Format(ResourceStrings.a(1443243715), ex.Message))
        End Try

        Return JV

    End Function

    ''' <summary>
    ''' Always returns True without reading context or data.
    ''' </summary>
    Private Shared Function Validate(ByVal context As Object, ByVal data As Object) As Boolean
        Return True
    End Function

#End Region

#End Region

End Class
#End Region
