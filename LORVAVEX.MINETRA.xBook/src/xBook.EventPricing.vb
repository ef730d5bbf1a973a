' Computes event figures on a workbook object reached only through late-bound property calls,
' reading from and writing to cells that are linked to date-picker controls. Both functions walk
' every control on every sheet and keep those whose base type is named DateTimePicker. Each such
' control is identified by a name read through a chain of four property gets and compared against
' fixed keys. DuracionEvento writes a day count to the picker keyed by
' ResourceStrings.a(1443265461), and RentaSalon reads its count from the picker with that same
' key, so running DuracionEvento first supplies RentaSalon's input. Both return True on success,
' or show a message box and return False.
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL
Imports System.Windows.Forms


Partial Public Class xBook
    ''' <summary>
    ''' Finds the start, end and result pickers, then writes the whole-day difference between the
    ''' two dates into the result picker's linked cell.
    ''' </summary>
    Public Shared Function DuracionEvento(ByVal Book As Object, ByVal sender As Object) As Boolean
        Dim ctrl As Object = Nothing
        Dim FechaInicio As DateTime
        Dim FechaFin As DateTime
        Dim DTPResultado As Object = Nothing

        Try


            If Not Book Is Nothing Then
                ' Each sheet comes from two chained late-bound property gets on Book, so a null
                ' Book skips the scan and leaves both dates at DateTime.MinValue.
                For Each Sheet In CallByName(CallByName(Book, ResourceStrings.a(1443265257), CallType.Get), ResourceStrings.a(1443265285), CallType.Get)
                    For Each ctrl In Sheet.controls
                        ' Compares the name of the direct base class, so a control whose own class
                        ' is DateTimePicker does not match, because its base type is Control. Only
                        ' subclasses of it are processed.
                        If ctrl.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                            Dim cellname As Object = CallByName(CallByName(CallByName(CallByName(ctrl, ResourceStrings.a(1443265316), CallType.Get), ResourceStrings.a(1443265320), CallType.Get), ResourceStrings.a(1443273517), CallType.Get), ResourceStrings.a(1443237253), CallType.Get)
                            ' If several pickers share a name, the last one found in sheet and
                            ' control order wins, because each match overwrites the earlier value.
                            If cellname = ResourceStrings.a(1443280057) Then
                                ' A failed read shows a message and the function returns False.
                                ' The date keeps DateTime.MinValue if no picker sets it.
                                Try
                                    FechaInicio = CType(CallByName(ctrl, ResourceStrings.a(1443265368), CallType.Get), DateTimePicker).Value
                                Catch inn As Exception
                                    MessageBox.Show("Fecha Inicio: " + inn.Message)
                                    Return False
                                End Try


                            ElseIf cellname = ResourceStrings.a(1443280041) Then
                                Try
                                    FechaFin = CType(CallByName(ctrl, ResourceStrings.a(1443265368), CallType.Get), DateTimePicker).Value
                                Catch fn As Exception
                                    MessageBox.Show(ResourceStrings.a(1443265430) + fn.Message)
                                    Return False
                                End Try
                            ElseIf cellname = ResourceStrings.a(1443265461) Then
                                Try
                                    ' Only the control is kept here, and its linked cell is
                                    ' written after the scan ends.
                                    DTPResultado = ctrl
                                Catch fn As Exception
                                    MessageBox.Show("Fecha Fin: " + fn.Message)
                                End Try
                            End If


                        End If
                    Next
                Next
            End If
            Dim Resultado As Integer
            ' The shift applies only when the end is strictly earlier than the start. An end
            ' exactly one day after the start gives 1. Equal dates give 0.
            If FechaFin < FechaInicio Then
                FechaFin = DateAdd(DateInterval.Day, 1, FechaFin)
            End If
            Resultado = DateDiff("d", FechaInicio, FechaFin)
            ' Without a result picker the count is computed and discarded, and the function still
            ' returns True.
            If Not IsNothing(DTPResultado) Then
                DTPResultado.LinkedCell.Value = Resultado
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("Error " + ex.Message + vbCrLf + ex.StackTrace)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads a description and a count from linked cells, looks up tariff columns by that
    ''' description, and writes one computed tariff into two target pickers' linked cells.
    ''' </summary>
    Public Shared Function RentaSalon(ByVal Book As Object, ByVal sender As Object) As Boolean




        Dim DailyResult As DataTable
        Dim SqlSentence As String
        Dim NumDias As Integer
        Dim Tarifa As Integer
        Dim ctrl As Object = Nothing
        Dim celdatarifa As Object = Nothing
        Dim celdatarifa2 As Object = Nothing

        Dim CellName As Object
        Dim Descripcion As String = String.Empty
        Dim HorasAdicionales As Integer

        SqlSentence = ""

        DoNothing("Entrando a RentaSalon")

        Try


            If Not Book Is Nothing Then
                For Each Sheet In CallByName(CallByName(Book, ResourceStrings.a(1443264595), CallType.Get), ResourceStrings.a(1443265285), CallType.Get)
                    For Each ctrl In Sheet.controls
                        ' The try wraps each control, so the first read failure shows a message
                        ' and returns False before any query runs.
                        Try
                            If ctrl.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then

                                CellName = CallByName(CallByName(CallByName(CallByName(ctrl, ResourceStrings.a(1443265316), CallType.Get), ResourceStrings.a(1443265320), CallType.Get), ResourceStrings.a(1443273517), CallType.Get), ResourceStrings.a(1443237253), CallType.Get)
                                If CellName = ResourceStrings.a(1443264591) Then

                                    DoNothing(CStr(CallByName(CallByName(CallByName(CallByName(ctrl, ResourceStrings.a(1443265316), CallType.Get), ResourceStrings.a(1443265320), CallType.Get), ResourceStrings.a(1443273517), CallType.Get), ResourceStrings.a(1443237253), CallType.Get)))
                                    Descripcion = CStr(CallByName(ctrl.LinkedCell.Value, ResourceStrings.a(1443272032), CallType.Get))

                                ElseIf CellName = ResourceStrings.a(1443265461) Then

                                    DoNothing(CStr(CallByName(CallByName(CallByName(CallByName(ctrl, ResourceStrings.a(1443265316), CallType.Get), ResourceStrings.a(1443265320), CallType.Get), ResourceStrings.a(1443273517), CallType.Get), ResourceStrings.a(1443237253), CallType.Get)))
                                    ' This is the cell that DuracionEvento fills, so its value
                                    ' here depends on whether that function ran first.
                                    NumDias = CInt(CallByName(ctrl.LinkedCell.Value, ResourceStrings.a(1443272032), CallType.Get))

                                ElseIf CellName = ResourceStrings.a(1443264627) Then

                                    DoNothing(CStr(CallByName(CallByName(CallByName(CallByName(ctrl, ResourceStrings.a(1443265316), CallType.Get), ResourceStrings.a(1443265320), CallType.Get), ResourceStrings.a(1443273517), CallType.Get), ResourceStrings.a(1443237253), CallType.Get) & ResourceStrings.a(1443264609) & Sheet.Value))
                                    ' Both tariff targets are stored as controls, and their linked
                                    ' cells are written only after a row is found.
                                    celdatarifa = ctrl

                                ElseIf CellName = ResourceStrings.a(1443264658) Then

                                    DoNothing(CStr(CallByName(CallByName(CallByName(CallByName(ctrl, ResourceStrings.a(1443265316), CallType.Get), ResourceStrings.a(1443265320), CallType.Get), ResourceStrings.a(1443273517), CallType.Get), ResourceStrings.a(1443237253), CallType.Get) & ResourceStrings.a(1443264609) & Sheet.Value))
                                    celdatarifa2 = ctrl

                                End If


                            End If
                        Catch ce As Exception
                            MessageBox.Show(ResourceStrings.a(1443264654) + ce.Message)
                            Return False
                        End Try

                    Next
                Next
            End If
            ' Doubling single quotes keeps the description inside a SQL string literal built by
            ' concatenation.
            SqlSentence = ResourceStrings.a(1443264680) + Replace(Descripcion, "'", "''") + ResourceStrings.a(1443264763)
            DoNothing("Obteniendo Unidad Medida, la tarifa en cada dia: " + SqlSentence + "Conexion : " + CONFIG.SystemConnectionString)
            DailyResult = SqlHelper.ExecuteDatatable(SqlSentence, CONFIG.SystemConnectionString)
            DoNothing(ResourceStrings.a(1443264778) + SqlSentence)

            ' An empty or missing result skips every write, and the function still returns True.
            If Not DailyResult Is Nothing AndAlso DailyResult.Rows.Count > 0 Then
                DoNothing(ResourceStrings.a(1443264801) + CStr(NumDias))
                ' Counts of 1 to 4 and from 5 up use different tariff columns. Below 1, neither range
                ' matches, Tarifa stays 0, and that 0 is still written.
                If NumDias >= 1 And NumDias <= 4 Then
                    Tarifa = CInt(DailyResult.Rows(0)(ResourceStrings.a(1443264863)))
                End If
                If NumDias >= 5 Then
                    Tarifa = CInt(DailyResult.Rows(0)(ResourceStrings.a(1443264842)))
                End If
                DoNothing(ResourceStrings.a(1443264801) + CStr(NumDias) + ResourceStrings.a(1443264889) + CStr(Tarifa))
                ' Only counts of 8 or more add the per-unit extra. For example, with a count of
                ' 10, a from-5 column of 1000 and an extra column of 50, the result is 1000 + 50 ×
                ' 2 = 1100. A count of 8 multiplies the extra by 0.
                HorasAdicionales = NumDias - 8
                If HorasAdicionales >= 0 Then
                    Tarifa = CInt(Tarifa + DailyResult.Rows(0)(ResourceStrings.a(1443264918)) * HorasAdicionales)
                End If
                DoNothing(ResourceStrings.a(1443264801) + CStr(NumDias) + ResourceStrings.a(1443264889) + CStr(Tarifa))
                ' Both cells receive the same value.
                celdatarifa.LinkedCell.Value = Tarifa
                celdatarifa2.LinkedCell.Value = Tarifa
            End If

            Return True
        Catch ex As Exception
            ' Any failure after the scan, in the query, the conversions or the writes, ends here
            ' with False.
            MessageBox.Show(ResourceStrings.a(1443264899) + ex.Message + vbCrLf + ex.StackTrace)
            Return False
        End Try
    End Function
End Class
