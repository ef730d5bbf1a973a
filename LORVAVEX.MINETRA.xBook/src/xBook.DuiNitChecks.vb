' Checks document numbers typed into a form before a record is accepted, showing a message box and
' returning False at the first failure. Each of the three entry validators finds its text boxes by
' name among the sibling controls of the sender's parent and reads ProcesTxt there to decide
' whether its field is required. The 13-character field is routed by its third character to a
' mod-10 registration check and to one of two weighted mod-11 checks; the 10-character field uses
' only the registration check. Every function catches its own exceptions and then returns False,
' the default of a Boolean function that ends without a Return.
Partial Public Class xBook

#Region " Registrar Invitados - Colabores   Opcion: CTRL + V"
    'VALIDAR DUI E NIT
    Private Shared Function ValidateBookRecord(ByVal sender As Object, ByVal e As Object) As Boolean
        Try
            If sender.parent.controls IsNot Nothing Then
                Dim DuiNitTxt As String = sender.parent.controls.Item("DuiNitTxt").Text.Trim()
                Dim ProcesTxt As String = sender.parent.controls.Item("ProcesTxt").Text.Trim()
                ' A ProcesTxt of "1" makes the field required; with any other code an empty field
                ' passes, because the checks below run only on non-empty text.
                If ProcesTxt = "1" AndAlso String.IsNullOrEmpty(DuiNitTxt) Then
                    MessageBox.Show("El campo es obligatorio", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                If Not String.IsNullOrEmpty(DuiNitTxt) Then
                    ' IsNumeric also accepts signs, decimal points and exponents, so a non-digit
                    ' can pass here. It then fails a later character conversion, and the Catch
                    ' returns False.
                    If Not IsNumeric(DuiNitTxt) Then
                        MessageBox.Show("El numero de Documento debe ser numerico", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    If (DuiNitTxt.Trim().Length <> 13) Then
                        MessageBox.Show("El numero de Documento debe tener 13 digitos", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    Else
                        Dim nQ As String = String.Empty
                        ' The third character selects the rules below. For example, "0" runs both
                        ' the registration check and the ten-digit check, while "6" or "9" skips
                        ' every check-digit test.
                        nQ = Mid(DuiNitTxt, 3, 1)
                        If CDbl(nQ) < 6 Then
                            ' Only the first ten characters are checked, so
                            ' IsValidRegistrationNumber also demands that characters 1 and 2 form
                            ' a number from 1 to 22.
                            If Not IsValidRegistrationNumber(Mid(DuiNitTxt, 1, 10)) Then
                                MessageBox.Show("El numero de Documento es inválido", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                        If nQ = "1" Then
                            ' Here both the registration check above and this nine-digit check
                            ' must pass, and they read overlapping digits 1 to 9.
                            If Not HasValidNineDigitCheck(DuiNitTxt) Then
                                MessageBox.Show("El numero de Documento no es un DUI valido", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        ElseIf nQ = "0" Then
                            If Not HasValidTenDigitCheck(DuiNitTxt) Then
                                MessageBox.Show("El numero de Documento no es un NIT valido", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                        If CDbl(nQ) < 6 Or CDbl(nQ) = 6 Or CDbl(nQ) = 9 Then
                        Else
                            MessageBox.Show("El NIT no es un documento o sociedad valido", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If
                End If
            End If
            ' Also reached when the parent has no Controls collection, so nothing is validated in
            ' that case.
            Return True
        Catch ex As Exception
            ' After the message the function falls off its end and returns False.
            MsgBox("ValidarDuiNit: " & ex.Message)
        End Try
    End Function

    Private Shared Function HasValidNineDigitCheck(DUI As String) As Boolean
        Try
            Dim sumamiles As Integer
            Dim MILES, MILLONES, ACDM, DEMILES, CENTENAS, DECENAS, UNIDAD As Integer

            ' Mid returns a one-character String, which is implicitly converted to a number for
            ' the multiplication. Characters after the ninth are never read.
            MILES = Mid(DUI, 1, 1) * 3
            MILLONES = Mid(DUI, 2, 1) * 2
            ACDM = Mid(DUI, 3, 1) * 7
            DEMILES = Mid(DUI, 4, 1) * 6
            CENTENAS = Mid(DUI, 5, 1) * 5
            DECENAS = Mid(DUI, 6, 1) * 4
            UNIDAD = Mid(DUI, 7, 1) * 3
            sumamiles = Mid(DUI, 8, 1) * 2
            Dim unidadPos As Integer = Mid(DUI, 9, 1)
            ' Weights 3,2,7,6,5,4,3,2 apply to digits 1 to 8, and digit 9 must equal 11 minus
            ' the remainder. For 12345678 the sum is 138, 138 Mod 11 = 6, so digit 9 must be
            ' 5. A remainder of 0 or 1 gives 0, as 10 does in the registration check below.
            Dim NumeroTotal As Integer = (MILES + MILLONES + ACDM + DEMILES + CENTENAS + DECENAS + UNIDAD + sumamiles) Mod 11
            Dim resultado As Integer = If(NumeroTotal < 2, 0, 11 - NumeroTotal)

            If unidadPos = resultado Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ' A non-digit among the first nine characters throws on conversion, and the function
            ' returns False after this message.
            MsgBox("ValidarDui: " & ex.Message)
        End Try
    End Function

    Private Shared Function HasValidTenDigitCheck(NIT As String) As Boolean
        Try
            Dim MILLONES, ACDM, DEMILES, CENTENAS, DECENAS, UNIDAD As Integer
            Dim SUMAMILES, SUMMILLON, SUMCMILES As Integer

            ' As in HasValidNineDigitCheck, each character converts implicitly. Only the first ten
            ' characters matter, so the last three of a 13-character field are ignored.
            MILLONES = Mid(NIT, 1, 1) * 4
            ACDM = Mid(NIT, 2, 1) * 3
            DEMILES = Mid(NIT, 3, 1) * 2
            CENTENAS = Mid(NIT, 4, 1) * 7
            DECENAS = Mid(NIT, 5, 1) * 6
            UNIDAD = Mid(NIT, 6, 1) * 5
            SUMAMILES = Mid(NIT, 7, 1) * 4
            SUMMILLON = Mid(NIT, 8, 1) * 3
            SUMCMILES = Mid(NIT, 9, 1) * 2
            Dim unidadPos As Integer = Mid(NIT, 10, 1)
            ' Weights 4,3,2,7,6,5,4,3,2 apply to digits 1 to 9, and digit 10 must equal 11
            ' minus the remainder. For 123456789 the sum is 174, 174 Mod 11 = 9, so digit 10
            ' must be 2. A remainder of 0 or 1 gives 0, as 10 does in the registration check
            ' below.
            Dim NumeroTotal As Integer = (MILLONES + ACDM + DEMILES + CENTENAS + DECENAS + UNIDAD + SUMAMILES + SUMMILLON + SUMCMILES) Mod 11
            Dim resultado As Integer = If(NumeroTotal < 2, 0, 11 - NumeroTotal)

            If unidadPos = resultado Then
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox("ValidarNIT: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup pattern as ValidateBookRecord, using NITTxt instead. A ProcesTxt of "4" makes it
    ''' required.
    ''' </summary>
    Private Shared Function ValidateShortRecord(ByVal sender As Object, ByVal e As Object) As Boolean
        Try
            If sender.parent.controls IsNot Nothing Then
                Dim NITTxt As String = sender.parent.controls.Item("NITTxt").Text.Trim()
                Dim ProcesTxt As String = sender.parent.controls.Item("ProcesTxt").Text.Trim()
                If ProcesTxt = "4" AndAlso String.IsNullOrEmpty(NITTxt) Then
                    MessageBox.Show("El campo es obligatorio", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                If Not String.IsNullOrEmpty(NITTxt) Then
                    If Not IsNumeric(NITTxt) Then
                        MessageBox.Show("El numero de NIT debe ser numerico", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    ' Exactly ten characters after trimming, which matches the length
                    ' IsValidRegistrationNumber requires.
                    If (NITTxt.Trim().Length <> 10) Then
                        MessageBox.Show("El numero de NIT debe tener 10 digitos", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    If Not IsValidRegistrationNumber(NITTxt) Then
                        MessageBox.Show("El numero de NIT es inválido", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            MsgBox("Validar NIT: " & ex.Message)
        End Try
    End Function

    Private Shared Function IsValidRegistrationNumber(ByVal lcNit As String) As Boolean
        Try
            If Len(Trim(lcNit)) = 10 Then
                ' Val reads the leading two characters as a number; "01" gives 1 and passes, "00"
                ' or "23" fails on the next line.
                Dim lmNac As Integer = Val(Mid(lcNit, 1, 2))
                Dim lnsuma1 As Integer = 0
                Dim lnsuma2 As Integer = 0
                Dim i As Integer
                Dim lndigit1 As Integer
                Dim lnsumaTotal As Integer
                Dim dv As Integer

                If lmNac > 0 And lmNac < 23 Then
                    ' Odd positions 1, 3, 5, 7 and 9 are doubled, and a two-digit product is
                    ' reduced by 9 to its digit sum. For 1234567890 this gives 2+6+1+5+9 = 23.
                    For i = 1 To 9 Step 2
                        lndigit1 = CInt(Val(Mid(lcNit, i, 1))) * 2
                        If lndigit1 > 9 Then
                            lndigit1 = lndigit1 - 9
                        End If

                        lnsuma1 += lndigit1
                    Next

                    ' Even positions 2 to 8 are added unchanged; for 1234567890 that is 2+4+6+8 =
                    ' 20, making the total 43.
                    For i = 2 To 8 Step 2
                        lnsuma2 += Val(Mid(lcNit, i, 1))
                    Next
                    lnsumaTotal = lnsuma2 + lnsuma1
                    ' dv is the distance from the total up to the next multiple of ten. A total of
                    ' 43 gives 40+10-43 = 7, so 1234567890 fails because its tenth digit is 0. A
                    ' total of 40 gives 10, which becomes 0 below.
                    dv = (Fix(lnsumaTotal / 10) * 10) + 10 - lnsumaTotal
                    If dv = 10 Then
                        dv = 0
                    End If
                    If dv = Val(Mid(lcNit, 10, 1)) Then
                        IsValidRegistrationNumber = True
                    Else
                        IsValidRegistrationNumber = False
                    End If
                Else
                    IsValidRegistrationNumber = False
                End If
            Else
                IsValidRegistrationNumber = False
            End If
            ' Exit Function returns whatever was assigned to the function name on the path taken.
            Exit Function
        Catch ex As Exception
            MsgBox("ValidarNIT: " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Only checks presence: with ProcesTxt "6" an empty NIUTxt is rejected. Any non-empty text
    ''' passes without format checks.
    ''' </summary>
    Private Shared Function ValidateOptionalRecord(ByVal sender As Object, ByVal e As Object) As Boolean
        Try
            If sender.parent.controls IsNot Nothing Then
                Dim NIUTxt As String = sender.parent.controls.Item("NIUTxt").Text.Trim()
                Dim ProcesTxt As String = sender.parent.controls.Item("ProcesTxt").Text.Trim()
                If ProcesTxt = "6" AndAlso String.IsNullOrEmpty(NIUTxt) Then
                    MessageBox.Show("El campo es obligatorio", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MsgBox("Validar NIU: " & ex.Message)
        End Try
    End Function
#End Region
End Class
