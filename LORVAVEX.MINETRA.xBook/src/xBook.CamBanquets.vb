' Shared handlers for a workbook's embedded controls. Each one walks the worksheets' controls,
' keeps those whose base type is named DateTimePicker, picks them by the name of their parent, and
' reads or writes values through the control or its Range. The duration handler writes a day count
' into the Range of the control under B5. The pricing handler reads its room count from that same
' B5 Range, so its price reflects whatever the duration handler last wrote there. The pricing
' handler then fetches rows from the servicios table and writes the price to two controls.
#Region "Option"
Option Strict Off
Option Explicit On
#End Region

#Region "Import"
Imports LORVAVEX.MinetraLogic.Libraries
Imports LORVAVEX.MinetraLogic.Consulta
Imports LORVAVEX.MinetraLogic.Calculos
Imports LORVAVEX.MinetraData.GeneralFunctionsAccess
Imports LORVAVEX.MinetraData.DataTransfers
#End Region

Partial Public Class xBook

    ''' <summary>
    ''' Walks Book.Worksheets.OleObjects and shows a message box for every control it visits. It
    ''' reads the date of the picker under B2 into a local. A failed conversion is shown as "Error
    ''' 3" and the loop goes on. The function returns False only when the outer handler catches an
    ''' error.
    ''' </summary>
    Shared Function PRUEBA_ObtenerFecha(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            If Not Book Is Nothing Then
                For Each contrl As Object In Book.Worksheets.OleObjects
                    MsgBox("Revisando control")
                    If contrl.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                        If contrl.Parent.Name.ToString.Trim = "B2" Then
                            MsgBox("Si mrd")
                            Dim fech As Date
                            Try
                                fech = CType(contrl.Object, DateTimePicker).Value
                            Catch ex As Exception
                                MessageBox.Show("Error 3: " & ex.Message)
                            End Try

                        End If
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("Error 1: " & ex.Message & " - " & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads the start date from the picker under B3 and the end date from B4, then writes the
    ''' whole days between them into the Range of the control under B5.
    ''' </summary>
    Shared Function CamBanqDuracionEvento(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            ' Stays Nothing when no B5 control is found, and then nothing is written.
            Dim contrl As Object = Nothing
            Dim datefin As Date
            Dim fecha As Date
            If Not Book Is Nothing Then
                For Each ws In Book.Workbook.Worksheets
                    For Each ctl In ws.Controls
                        If ctl.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                            Select Case ctl.Parent.Name.ToString.Trim
                                Case "B3"
                                    'fecha inicio convenio
                                    Try
                                        fecha = CType(ctl.Object, DateTimePicker).Value
                                    Catch ex As Exception
                                        MessageBox.Show("Error 2: " & ex.Message)
                                    End Try

                                Case "B4"
                                    Try
                                        datefin = CType(ctl.Object, DateTimePicker).Value
                                    Catch ex As Exception
                                        MessageBox.Show("Error 2: " & ex.Message)
                                    End Try

                                Case "B5"
                                    Try
                                        contrl = ctl
                                    Catch ex As Exception
                                        MessageBox.Show("Error 2: " & ex.Message)
                                    End Try

                            End Select
                        End If
                    Next
                Next
            End If

            ' A start later than the end pushes the end one day forward. With both at the same
            ' time of day, start Jan 10 and end Jan 9 give end Jan 10 and a count of 0. Start Mar
            ' 1 and end Mar 4 skip this step and give 3. A picker that is missing leaves its date
            ' at the Date default.
            If (fecha > datefin) Then
                datefin = DateAdd(DateInterval.Day, 1, datefin)

            End If
            Dim numDias As Integer = CInt(DateDiff("d", fecha, datefin))
            If IsNothing(contrl) = False Then
                contrl.Range.Value = numDias
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("Error 1: " & ex.Message & " - " & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns False only when an exception reaches the outer handler.
    ''' </summary>
    Shared Function CamBanqRentaSalon(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try

            Dim dtConfig As DataTable
            Dim sql As String

            ' Both targets must be found before pricing runs. If either is still Nothing when the
            ' price is written, the call fails into the outer handler.
            Dim evento As Object = Nothing
            Dim synctrl As Object = Nothing
            Dim numSalones As Integer
            Dim precio As Integer
            Dim salones As String = String.Empty
            sql = String.Empty
            If Not Book Is Nothing Then
                For Each ws In Book.Workbook.Worksheets
                    For Each contrl In ws.Controls
                        Try
                            ' The inner Try makes an error on one control show as "Error 2" and
                            ' lets the loop go on to the next control.
                            If contrl.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                                Select Case contrl.Parent.Name.ToString.Trim

                                    Case "ComboTipoEvento"
                                        DoNothing(CStr(contrl.Parent.Name.ToString.Trim))
                                        salones = CStr(contrl.Range.Value.ToString)

                                    Case "B5"
                                        DoNothing(CStr(contrl.Parent.Name.ToString.Trim))
                                        ' A value that is not numeric raises "Error 2" and leaves
                                        ' the room count at 0.
                                        numSalones = CInt(contrl.Range.Value.ToString)

                                    Case "Convenção"
                                        DoNothing(CStr(contrl.Parent.Name.ToString.Trim & " " & ws.Value))
                                        evento = contrl

                                    Case "SyncTrain"
                                        DoNothing(CStr(contrl.Parent.Name.ToString.Trim & " " & ws.Value))
                                        synctrl = contrl

                                End Select
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error 2: " & ex.Message)
                        End Try

                    Next

                Next
            End If
            Dim idsValidos As New List(Of String)
            ' Only pieces that parse as Long are kept, re-rendered from the parsed number, so the
            ' IN list holds only digits. For example, "3, x, 07" becomes "3,7".
            For Each idTexto As String In If(salones, String.Empty).Split(","c)
                Dim idNumero As Long
                If Long.TryParse(idTexto.Trim, idNumero) Then idsValidos.Add(idNumero.ToString)
            Next
            sql = "SELECT  * from servicios where idServicio in (" & String.Join(",", idsValidos) & ")"
            DoNothing("Consulta: " & sql & " Conexion: " & LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
            dtConfig = Nothing
            ' With no valid ids the query is skipped, dtConfig stays Nothing and no price is
            ' written.
            If idsValidos.Count > 0 Then
                dtConfig = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sql, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
            End If
            DoNothing("Cadena: " & sql)
            If Not dtConfig Is Nothing AndAlso dtConfig.Rows.Count > 0 Then
                DoNothing("numero salones convenio " & numSalones)
                ' Only the first returned row is priced. 1–4 rooms use adultBanket and from 5
                ' up adultCoktail. Above 8 rooms, priceAdditional is added for each room beyond
                ' 8, so 10 rooms with adultCoktail 250 and priceAdditional 50 give 250 + 2 × 50.
                If numSalones >= 1 And numSalones <= 4 Then
                    ' A count of 0 or less matches neither band, so the base price stays 0.
                    precio = dtConfig.Rows(0)("adultBanket")
                End If
                If numSalones >= 5 Then
                    precio = dtConfig.Rows(0)("adultCoktail")
                End If
                DoNothing("numero salones convenio " & numSalones & " precio: " & precio)
                ' At exactly 8 rooms this is 0, so the additional price adds nothing. Below 8 it
                ' is negative and is skipped.
                Dim salonesAdicionales As Integer = numSalones - 8
                If salonesAdicionales >= 0 Then
                    precio = precio + (dtConfig.Rows(0)("priceAdditional") * salonesAdicionales)
                End If
                DoNothing("numero salones convenio " & numSalones & " precio: " & precio)
                ' The same price goes to both the Convenção and the SyncTrain controls.
                evento.Range.Value = precio
                synctrl.Range.Value = precio
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("Error 1: " & ex.Message & " - " & ex.StackTrace)
        End Try
    End Function

End Class
