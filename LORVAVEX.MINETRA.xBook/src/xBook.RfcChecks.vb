Imports LORVAVEX.MINETRA.xBook.DataComponent
Imports LORVAVEX.MINETRA.xBook.BusinessComponent

Imports LORVAVEX.MINETRA.xConta.BusinessComponent

Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.Framework


Partial Public Class xBook

#Region "Validacion de Datos en Controles"

    ''' <summary>
    ''' Checks whether the name in pTablaOpcion is already used by another record of a table named
    ''' in configuration, and asks the user before accepting a duplicate. Returns True when no
    ''' conflict is found or the user answers Yes. Returns False when the user answers No or an
    ''' exception was reported, since the handler returns nothing and the Boolean default is False.
    ''' </summary>
    Private Shared Function CheckExistingRecord(ByVal pForm As System.Object, ByVal pTablaOpcion As String) As Boolean

        ' Starts as True, so only a positive duplicate count can lead to the question below.
        Dim wTieneDefault As Boolean = True
        Dim wDefault As Integer
        Dim wActual As Integer

        Dim wTabla As String = String.Empty

        Dim wTablaConfig As New DataTable

        Try

            'Obtiene la tabla de configuracion
            wTablaConfig = SqlHelper.ExecuteDatatable(ResourceStrings.a(1443236324), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            ' The first row's TABLA column names the table checked below. When no row or an empty
            ' value comes back, wTabla stays empty.
            If Not wTablaConfig Is Nothing Then
                If wTablaConfig.Rows.Count > 0 Then
                    If wTablaConfig.Rows(0)("TABLA").ToString.Trim <> String.Empty Then
                        wTabla = wTablaConfig.Rows(0)("TABLA").ToString.Trim
                    End If
                End If

            End If

            'verifica el control default
            MsgBox("Verifica el control default")

            ' Counts rows whose IDREGISTRO is 1. A zero count ends the check as passed without
            ' looking at names.
            wDefault = SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM {0} WHERE IDREGISTRO=1", wTabla, Replace(pTablaOpcion, "'", "''")), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

            If wDefault = 0 Then
                wTieneDefault = True
            Else
                'verifica el control

                If pForm.TXTID.Text.Trim <> String.Empty Then
                    ' An empty ID leaves wActual at 0, so a new record is compared against every
                    ' row whose IDREGISTRO is not 0. Non-numeric text makes Convert.ToInt32 throw
                    ' and ends in the handler. pForm is late-bound, so it must expose TXTID.
                    wActual = Convert.ToInt32(pForm.TXTID.Text.Trim)
                End If

                ' Single quotes in the name are doubled before it goes into the literal. For
                ' example, with ID 7 and the name ACME, a row 3 named ACME gives a count of 1 and
                ' leads to the question.
                wDefault = SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM {0} WHERE NOMBRE='{1}' AND IDREGISTRO<>{2}", wTabla, Replace(pTablaOpcion, "'", "''"), wActual), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

                If wDefault = 0 Then
                    wTieneDefault = True
                Else
                    wTieneDefault = False
                End If

            End If

            ' A duplicate is not rejected outright; a Yes answer lets the caller keep the repeated
            ' name.
            If Not wTieneDefault Then
                If MsgBox(String.Format("El nombre '{0}'  ya ha sido utilizado, ¿ Desea usar el mismo Nombre?", pTablaOpcion), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            ' After this message the function returns False.
            MsgBox(String.Format("Error al validar Maestro de Usuarios - {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Validates the RFC text box of a late-bound form with the natural-person pattern test in
    ''' CLS_RegEx. An empty RFC passes, and a failed test shows a message and returns False. A form
    ''' without TXTRFC throws and ends in the handler, which also yields False.
    ''' </summary>
    Private Shared Function ValidateRfcPersonaFisica(ByVal pForm As System.Object) As Boolean

        Try
            'Verificar los datos 

            'Validar el RFC

            'RFC
            If pForm.TXTRFC.Text.Trim <> String.Empty Then
                'validarlo
                If Not CLS_RegEx.IsRFCValidPersonaFisica_Guion(pForm.TXTRFC.Text.Trim) Then

                    MsgBox("El RFC no es correcto", )

                    Return False
                End If

            End If
            ' Reached when the box is empty or the pattern matched.
            Return True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("No es posible Validar el RFC." & ex.Message, ResourceStrings.a(1443287642), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Validar los datos antes de Grabar el nuevo registro
    ''' </summary>
    Private Shared Function ValidateRfc(ByVal pForm As System.Object) As Boolean


        ' Follows the same flow as ValidateRfcPersonaFisica but uses the general IsRFCValid test.
        ' An empty RFC passes, and any exception yields False after the message.
        Try
            'Verificar los datos 

            'RFC

            If pForm.TXTRFC.Text.Trim <> String.Empty Then
                'validarlo
                If Not CLS_RegEx.IsRFCValid(pForm.TXTRFC.Text.Trim) Then

                    MsgBox("El RFC no es correcto", )
                    Return False
                End If

            End If
            Return True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("No es posible Validar el RFC." & ex.Message, ResourceStrings.a(1443287642), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try


    End Function

    ''' <summary>
    ''' Looks for stored records that clash with the date, RFC and date range entered on the form.
    ''' Configuration names a field table whose first row maps form control names to these roles.
    ''' The matching controls are read, and a query on a destination table decides the result.
    ''' Returns False only when clashing rows exist. A missing configuration, missing values or an
    ''' exception all return True.
    ''' </summary>
    Private Shared Function SaveFormData(ByVal pForm As System.Object, ByVal pDatos As System.Object) As Boolean

        Dim wControl As Object
        Dim wFila As DataRow
        Dim wConfig As DataTable
        Dim wNombre As Object
        Dim wCampos As DataTable
        Dim wControl2 As Object
        Dim wTablaDestino As DataTable
        Dim wExistentes As DataTable

        ' These four strings stay empty until a matching control is read. The query below runs
        ' only when all four were filled.
        Dim wValor As String = String.Empty
        Dim wFecha As String = String.Empty
        Dim wFechaIni As String = String.Empty
        Dim wFechaFin As String = String.Empty

        Try
            ' Without global configuration or a connection string, the user is warned and the
            ' function still returns True.
            If Not Mod_Global.gConfig Is Nothing AndAlso LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString <> String.Empty Then

                wConfig = SqlHelper.ExecuteDatatable(ResourceStrings.a(1443236935), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                If Not wConfig Is Nothing Then
                    If wConfig.Rows.Count > 0 AndAlso wConfig.Rows(0)("TABLA").ToString.Trim <> String.Empty Then

                        ' The field table name comes from the first configuration row. The first
                        ' row of this result supplies the column values compared against control
                        ' names.
                        wCampos = SqlHelper.ExecuteDatatable(ResourceStrings.a(1443273091) & wConfig.Rows(0)("TABLA").ToString.Trim & ResourceStrings.a(1443237128), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                        If Not wCampos Is Nothing Then
                            If wCampos.Rows.Count > 0 Then

                                wFila = wCampos.Rows(0)

                                If Not pForm Is Nothing Then

                                    ' Controls are reached through two late-bound property reads
                                    ' on the form, so pForm can be any object that exposes them.
                                    For Each wControl In CallByName(CallByName(pForm, ResourceStrings.a(1443237166), CallType.Get), ResourceStrings.a(1443237210), CallType.Get)

                                        ' The Tag must be a String before it is compared. Only
                                        ' controls carrying one of the four tag values take part.
                                        If CType(wControl, Control).Tag IsNot Nothing AndAlso GetType(String).Equals(CType(wControl, Control).Tag.GetType) AndAlso (CType(wControl, Control).Tag = ResourceStrings.a(1443237197) OrElse CType(wControl, Control).Tag = ResourceStrings.a(1443267733) OrElse CType(wControl, Control).Tag = ResourceStrings.a(1443237233) OrElse CType(wControl, Control).Tag = ResourceStrings.a(1443237221)) Then

                                            ' The name is trimmed and upper-cased, and each role
                                            ' column of wFila is treated the same way, so the
                                            ' match ignores case and surrounding spaces. If two
                                            ' controls match one role, the later one wins.
                                            wNombre = CallByName(wControl, ResourceStrings.a(1443237270), CallType.Get).Trim.ToUpper

                                            If wNombre = wFila(ResourceStrings.a(1443237303)).ToString.Trim.ToUpper Then
                                                Try
                                                    ' Each read sits in its own empty handler, so a
                                                    ' control of the wrong type leaves its value empty
                                                    ' instead of aborting.
                                                    wFecha = CType(CallByName(wControl, ResourceStrings.a(1443237283), CallType.Get), DateTimePicker).Value.ToString(ResourceStrings.a(1443237340))
                                                Catch ex As Exception
                                                End Try
                                            ElseIf wNombre = wFila(ResourceStrings.a(1443237325)).ToString.Trim.ToUpper Then
                                                Try
                                                    ' The RFC text is read from the TXTRFC member nested
                                                    ' inside the matched control, not from the control
                                                    ' itself.
                                                    wValor = CStr(CallByName(CallByName(wControl.TXTRFC, ResourceStrings.a(1443272061), CallType.Get), ResourceStrings.a(1443272032), CallType.Get))
                                                Catch ex As Exception
                                                End Try
                                            ElseIf wNombre = wFila(ResourceStrings.a(1443237351)).ToString.Trim.ToUpper Then
                                                Try
                                                    ' The start of the range is moved one second later,
                                                    ' so 10:00:00 becomes 10:00:01 before formatting.
                                                    wFechaIni = DateAdd(DateInterval.Second, 1, CType(CallByName(wControl, ResourceStrings.a(1443246609), CallType.Get), DateTimePicker).Value).ToString(ResourceStrings.a(1443246602))
                                                Catch ex As Exception
                                                End Try
                                            ElseIf wNombre = wFila(ResourceStrings.a(1443246653)).ToString.Trim.ToUpper Then
                                                Try
                                                    ' The end of the range is taken as shown and uses
                                                    ' the same format as the start.
                                                    wFechaFin = CType(CallByName(wControl, ResourceStrings.a(1443246609), CallType.Get), DateTimePicker).Value.ToString(ResourceStrings.a(1443246602))
                                                Catch ex As Exception
                                                End Try
                                            End If

                                        End If

                                    Next

                                    If wFecha.Trim <> String.Empty AndAlso wValor.Trim <> String.Empty AndAlso wFechaIni.Trim <> String.Empty AndAlso wFechaFin.Trim <> String.Empty Then

                                        ' A second configuration lookup names the destination
                                        ' table. An empty name skips the check, and the function
                                        ' returns True.
                                        wTablaDestino = SqlHelper.ExecuteDatatable(ResourceStrings.a(1443246633) & wFila(ResourceStrings.a(1443246766)) & ResourceStrings.a(1443246812), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

                                        If Not wTablaDestino Is Nothing AndAlso wTablaDestino.Rows.Count > 0 AndAlso wTablaDestino.Rows(0)("TABLA").ToString.Trim <> String.Empty Then

                                            ' The filter combines the RFC, the date and the range,
                                            ' and applies the range to two columns named in wFila.
                                            ' Only the RFC has its quotes doubled; the dates are
                                            ' formatted values. When TXTID holds a positive
                                            ' number, such as 15, a fragment with that ID is
                                            ' added. A value of 0, empty text or non-numeric text
                                            ' adds nothing.
                                            wExistentes = SqlHelper.ExecuteDatatable(ResourceStrings.a(1443273091) & wTablaDestino.Rows(0)("TABLA").ToString.Trim &
                                                ResourceStrings.a(1443246825) & wFila(ResourceStrings.a(1443246859)).ToString.Trim &
                                                ResourceStrings.a(1443246885) & Replace(wValor, "'", "''") &
                                                ResourceStrings.a(1443246888) & wFila(ResourceStrings.a(1443237303)).ToString.Trim &
                                                ResourceStrings.a(1443246925) & wFecha &
                                                ResourceStrings.a(1443246952) & wFila(ResourceStrings.a(1443247031)).ToString.Trim &
                                                ResourceStrings.a(1443247009) & wFechaIni &
                                                ResourceStrings.a(1443247064) & wFechaFin &
                                                ResourceStrings.a(1443247050) & wFila(ResourceStrings.a(1443247083)).ToString.Trim &
                                                ResourceStrings.a(1443247009) & wFechaIni &
                                                ResourceStrings.a(1443247064) & wFechaFin &
                                                ResourceStrings.a(1443246087) &
                                                IIf(pForm.TXTID.Text.Trim <> String.Empty AndAlso IsNumeric(pForm.TXTID.Text.Trim) AndAlso CInt(pForm.TXTID.Text.Trim) > 0, ResourceStrings.a(1443246092) & pForm.TXTID.Text.Trim, String.Empty) &
                                                ResourceStrings.a(1443246119), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

                                            ' Any returned row counts as a clash, however many
                                            ' there are.
                                            If Not wExistentes Is Nothing AndAlso wExistentes.Rows.Count > 0 Then

                                                MessageBox.Show(ResourceStrings.a(1443246127), ResourceStrings.a(1443280688), MessageBoxButtons.OK, MessageBoxIcon.Information)

                                                ' The controls are walked again to clear the RFC box
                                                ' of each control that carries the first tag value
                                                ' and whose name matches the RFC role, so the user
                                                ' must enter the RFC again.
                                                For Each wControl2 In CallByName(CallByName(pForm, ResourceStrings.a(1443237166), CallType.Get), ResourceStrings.a(1443237210), CallType.Get)
                                                    If CType(wControl2, Control).Tag IsNot Nothing AndAlso GetType(String).Equals(CType(wControl2, Control).Tag.GetType) AndAlso CType(wControl2, Control).Tag = ResourceStrings.a(1443237197) AndAlso CallByName(wControl2, ResourceStrings.a(1443237270), CallType.Get).ToString.Trim.ToUpper = wFila(ResourceStrings.a(1443237325)).ToString.Trim.ToUpper Then
                                                        CallByName(wControl2.TXTRFC, ResourceStrings.a(1443272061), CallType.Let, String.Empty)
                                                    End If
                                                Next

                                                ' This is the only path that returns False.
                                                Return False

                                            End If

                                        End If

                                    End If

                                End If

                            End If
                        End If

                    End If
                End If

            Else
                MessageBox.Show(ResourceStrings.a(1443246210), ResourceStrings.a(1443246274), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ResourceStrings.a(1443246323) & ex.TargetSite.Name & ResourceStrings.a(1443292222) & ex.Message, ResourceStrings.a(1443287642), MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An exception is reported but still returns True, so a failed check does not block
            ' the caller.
            Return True
        End Try

    End Function

#End Region

    End Class
