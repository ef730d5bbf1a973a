' Validates and fills fields of a late-bound book record for a clinical form. Each shared function
' reads field values from Book.BookValues through CallByName with a resource-string member name
' and field key, checks them against a stored-procedure result, configured bounds or a
' citizen-registry web service, and writes fields back with BookValues.SetData. In the two
' validators a failed check shows a message box and returns False. Every function assigns True
' only on its normal path, so any exception caught by its handler leaves the default result False.
' The functions share no state and need no call order.
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.xBook.WSConsultaCiudadano

Partial Public Class xBook


#Region "TIMRE Y TEXT BOX AMBULATORIO"

    ''' <summary>
    ''' Runs two checks in order and stops at the first failure: the resolution value from the
    ''' stored procedure must equal the parent's title parameter, then the numeric value and the
    ''' registration date must lie within the record's own minimum and maximum.
    ''' </summary>
    Private Shared Function ValidateRecord(ByVal Book As Object, ByVal Sender As Object) As Boolean
        Try
            If Not Book.BookValues Is Nothing Then
                ' Compared as plain text with the trimmed procedure value, so "5" and "5.0" count
                ' as a mismatch, and this side is not trimmed.
                Dim sTitleBookParameters As String = Book.Parent.BookParameters.TitleBookObject
                Dim sTimreCodigo As String = CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443245779)).ToString.Trim
                Dim sTextBoxTexto As String = CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443245761)).ToString.Trim

                ' If either value is empty the stored-procedure check is skipped and control goes
                ' straight to the range check.
                If (Not sTimreCodigo = String.Empty And Not sTextBoxTexto = String.Empty) Then
                    Dim Dt_DiasFestivos As DataTable = Nothing
                    Dt_DiasFestivos = SqlHelper.ExecuteDatatable("EXEC USP_S_TIMRE_DIASHABILES_FOR_PACIENTE_RESOLUCION '" & sTimreCodigo.Replace("'", "''") & "','" & sTextBoxTexto.Replace("'", "''") & "' ", CONFIG.SystemConnectionString)
                    If Not Dt_DiasFestivos Is Nothing Then
                        If Dt_DiasFestivos.Rows.Count > 0 Then
                            Dim sSaludDiasHabiles As String = Dt_DiasFestivos.Rows(0)("ValorNumerico").ToString.Trim
                            ' Only the first row is read; a match falls through the empty branch,
                            ' and a Nothing table or zero rows also pass.
                            If sTitleBookParameters = sSaludDiasHabiles Then
                            Else
                                MessageBox.Show("El paciente no puede firmar, solo le quedan " + sTextBoxTexto + " dias habiles, El periodo maximo de registro de firmas para este paciente: " + sTimreCodigo + ResourceStrings.a(1443245982) + sSaludDiasHabiles, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Clears the field read as sTextBoxTexto, which the range block
                                ' below reads again as sValorNumerico, so the user must re-enter
                                ' it.
                                Book.BookValues.SetData(ResourceStrings.a(1443245761), String.Empty)
                                ValidateRecord = False
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
            ' Second check, reached only when the first passed or was skipped; it runs only if
            ' both the value and the date are filled in.
            If Not Book.BookValues Is Nothing Then
                Dim sValorNumerico As String = CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443245761)).ToString.Trim
                Dim sFechaRegistro As String = CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443245985)).ToString.Trim
                If (Not sValorNumerico = String.Empty And Not sFechaRegistro = String.Empty) Then
                    Dim dFechaRegistro As Date = CDate(sFechaRegistro)
                    ' CInt and CDate throw on text they cannot convert; the handler then shows the
                    ' error and the function returns False.
                    Dim iValorMinimo As Integer = CInt(CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443246044)).ToString.Trim)
                    Dim iValorMaximo As Integer = CInt(CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443246031)).ToString.Trim)
                    Dim dFechaMinima As Date = CDate(CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443246078)).ToString.Trim)
                    Dim dFechaMaxima As Date = CDate(CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443246061)).ToString.Trim)
                    ' Bounds are inclusive and the value is compared as a Double: with minimum 1
                    ' and maximum 10, the values 1 and 10 pass while 0.5 and 10.5 fail.
                    If CDbl(sValorNumerico) < iValorMinimo Or CDbl(sValorNumerico) > iValorMaximo Then
                        MessageBox.Show(ResourceStrings.a(1443245080) + sValorNumerico + ResourceStrings.a(1443245119) + CStr(iValorMinimo) + ResourceStrings.a(1443245173) + CStr(iValorMaximo) + ResourceStrings.a(1443248072), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ValidateRecord = False
                        Exit Function
                    End If
                    If dFechaRegistro < dFechaMinima Then
                        MessageBox.Show(ResourceStrings.a(1443245181) + CStr(dFechaRegistro) + ResourceStrings.a(1443245202) + CStr(dFechaMinima) + ResourceStrings.a(1443245173) + CStr(dFechaMaxima) + ResourceStrings.a(1443248072), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Resets the date to today without its time part, so the next validation
                        ' compares today's date against the same bounds.
                        Book.BookValues.SetData(ResourceStrings.a(1443245985), Now.Date)
                        ValidateRecord = False
                        Exit Function
                    End If
                    If dFechaRegistro > dFechaMaxima Then
                        MessageBox.Show(ResourceStrings.a(1443245181) + CStr(dFechaRegistro) + ResourceStrings.a(1443245229) + CStr(dFechaMinima) + ResourceStrings.a(1443245173) + CStr(dFechaMaxima) + ResourceStrings.a(1443248072), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Book.BookValues.SetData(ResourceStrings.a(1443245985), Now.Date)
                        ValidateRecord = False
                        Exit Function
                    End If
                End If
            End If
            ' Reached only when no check failed or when the checks were skipped because their
            ' inputs were empty.
            ValidateRecord = True
        Catch ex As System.Exception
            ' No result is assigned here, so an exception yields False.
            MsgBox("TextBoxTimrePlantilla_ValidaDiasHabiles" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same stored-procedure comparison as the first check of ValidateRecord, but it reads a
    ''' different field for the second argument and leaves the fields unchanged on failure.
    ''' </summary>
    Private Shared Function IsUnique(ByVal Book As Object, ByVal Sender As Object) As Boolean
        Try
            If Not Book.BookValues Is Nothing Then
                Dim sTitleBookParameters As String = Book.Parent.BookParameters.TitleBookObject
                Dim sTimreCodigo As String = CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443245779)).ToString.Trim
                Dim sTextBoxTexto As String = CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443245327)).ToString.Trim

                If (Not sTimreCodigo = String.Empty And Not sTextBoxTexto = String.Empty) Then
                    Dim Dt_Resultado As DataTable = Nothing
                    ' The argument separator and the closing text of the command come from
                    ' resource strings rather than literals.
                    Dt_Resultado = SqlHelper.ExecuteDatatable("EXEC USP_S_TIMRE_DIASHABILES_FOR_PACIENTE_RESOLUCION '" & sTimreCodigo.Replace("'", "''") & ResourceStrings.a(1443245368) & sTextBoxTexto.Replace("'", "''") & ResourceStrings.a(1443245405), CONFIG.SystemConnectionString)
                    If Not Dt_Resultado Is Nothing Then
                        If Dt_Resultado.Rows.Count > 0 Then
                            Dim sValorRegistrado As String = Dt_Resultado.Rows(0)("ValorNumerico").ToString.Trim
                            ' Empty branch means a match; a Nothing table or zero rows also pass.
                            If sTitleBookParameters = sValorRegistrado Then
                            Else
                                MessageBox.Show(ResourceStrings.a(1443245431) + sTextBoxTexto + " dias habiles, El periodo maximo de registro de firmas para este paciente: " + sTimreCodigo + ResourceStrings.a(1443245418) + sValorRegistrado, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                IsUnique = False
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
            ' Only a mismatch returns False explicitly; an exception reaches the handler and also
            ' leaves False.
            IsUnique = True
        Catch ex As System.Exception
            MsgBox(ResourceStrings.a(1443245501) & ex.Message)
        End Try
    End Function
#End Region

#Region "REGISTRO CIVIL"

    ''' <summary>
    ''' Fills the patient's personal fields from the citizen-registry lookup by identity number.
    ''' The fields are written only when CodigoError is "ok", so a lookup that finds nobody leaves
    ''' them as they were.
    ''' </summary>
    Public Shared Function Clinica_RegistroCivil_ValidaCedula(ByVal Book As Object, ByVal Sender As Object) As Boolean
        Try
            If Not Book.BookValues Is Nothing Then
                ' The trimmed identity number is sent to the lookup as it is, with no format
                ' check, so an empty value still makes the service call.
                Dim CEDULA As String = CallByName(Book.BookValues, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443245506)).ToString.Trim
                Dim objConsulta As New ConsultaCiudadanoClient
                Dim persona As New ciudadano()
                ' Every argument except the identity number is fixed, so each lookup sends the
                ' same date range and document-type values.
                persona = objConsulta.BusquedaPorNui("2019-04-30", "2029-05-30", "C.C", "52", CEDULA)
                ' The client is closed right after the single call, so each invocation opens its
                ' own connection.
                objConsulta.Close()
                If persona.CodigoError = "ok" Then
                    With persona
                        Book.BookValues.SetData(ResourceStrings.a(1443254786), .Nombre)
                        Book.BookValues.SetData(ResourceStrings.a(1443254832), .FechaNacimiento)
                        ' Any value other than "M", including an empty one, is written as
                        ' FEMENINO.
                        Book.BookValues.SetData(ResourceStrings.a(1443254828), IIf(.Sexo = "M", "MASCULINO", "FEMENINO"))
                        ' Street, house number and residence are joined with " - ": "Av 1", "12"
                        ' and "Centro" give "Av 1 - 12 - Centro".
                        Book.BookValues.SetData(ResourceStrings.a(1443254860), .Calle + " - " + .NumeroCasa + " - " + .Domicilio)
                        Book.BookValues.SetData(ResourceStrings.a(1443254909), .Instruccion)
                        Book.BookValues.SetData(ResourceStrings.a(1443254891), .LugarNacimiento)
                        Book.BookValues.SetData(ResourceStrings.a(1443254917), .EstadoCivil)
                        Book.BookValues.SetData(ResourceStrings.a(1443254963), .Profesion)
                    End With
                Else
                    MessageBox.Show("No se encontraron datos para esta identificacion.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Returns True whether or not the person was found; only an exception leaves the
            ' result False.
            Clinica_RegistroCivil_ValidaCedula = True
        Catch ex As Exception
            ' Shows the method name and the exception text, then returns the default False.
            MsgBox("General.Clinica_RegistroCivil_ValidaCedula()" & vbCrLf & ex.Message)
        End Try
    End Function

#End Region

End Class
