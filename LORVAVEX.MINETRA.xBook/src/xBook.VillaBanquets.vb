' Computes an event's length in days and the room rental price for a booking form, reading and
' writing values through late-bound controls nested two levels inside Book.GBoxControles. The
' duration step stores its day count in the Name of the check-out picker's parent, and the rental
' step reads that Name back as its day count, so duration must run first. Rental looks up the room
' by two unit codes, splits the days into base and extra days, prices both from Promoprecio and
' writes the total into the parents of two check-out controls. CamBanqEventoDuracPrecio calls
' three routines in sequence.
Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA


Partial Public Class xBook
    ''' <summary>
    ''' Runs the three steps in this order and returns only the duration step's result; the results
    ''' of the other two calls are discarded.
    ''' </summary>
    Public Shared Function CamBanqEventoDuracPrecio(ByVal Book, ByVal sender) As Boolean
        Dim blnDuracion As Boolean = CamBanqDuracionEvento(Book, sender)
        Call CamBanqRentaSalon(Book, sender)
        Call CamBanqTotales(Book, sender)
        Return blnDuracion
    End Function

    ''' <summary>
    ''' Returns True unless an error escapes the control scan or the date math; a failure reading
    ''' one picker is only shown, and that date keeps its default value.
    ''' </summary>
    Public Shared Function VillBanqDuracionEvento(ByVal Book, ByVal sender) As Boolean
        Dim o, p As Object
        Dim dIni, dFin As Date
        Dim Dias As Integer
        Dim Banq As Object = Nothing
        Try
            If Not Book Is Nothing Then
                For Each o In Book.GBoxControles.Controls
                    For Each p In o.Controls
                        ' Matching on the base type name finds controls derived from
                        ' DateTimePicker; their actual date is read from the inner Dtp member.
                        If p.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                            Select Case p.Name.ToString.Trim
                                Case "DtpFechaIni"
                                    Try
                                        dIni = CType(p.Dtp, DateTimePicker).Value
                                    Catch ex As Exception
                                        MessageBox.Show("excepcion ini:" + ex.Message)
                                    End Try

                                Case "DtpFechaFin"
                                    Try
                                        dFin = CType(p.Dtp, DateTimePicker).Value
                                    Catch ex As Exception
                                        MessageBox.Show("excepcion fin:" + ex.Message)
                                    End Try

                                Case "dtpFechaCheckOut"
                                    Try
                                        Banq = p
                                    Catch ex As Exception
                                        MessageBox.Show("excepcion ckOut:" + ex.Message)
                                    End Try

                            End Select
                        End If

                    Next
                Next
            End If

            ' Handles events that end past midnight: start 10 Mar 22:00 and end 10 Mar 02:00
            ' becomes end 11 Mar 02:00. Only one day is added.
            If dIni > dFin Then dFin = DateAdd(DateInterval.Day, 1, dFin)
            ' DateDiff with "d" counts calendar-day boundaries crossed, not full 24-hour spans, so
            ' 22:00 to 02:00 the next day gives 1.
            Dias = DateDiff("d", dIni, dFin, FirstDayOfWeek.Sunday)

            ' The parent's Name property serves as the storage slot for the day count that
            ' VillBanqRentaSalon later reads.
            If Not IsNothing(Banq) Then Banq.Parent.Name = Dias

            Return True
        Catch ex As Exception
            MessageBox.Show("Error duracion:" + ex.Message + vbCrLf + ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a base-price row is found and written; every other path, including a
    ''' caught error, reaches the end and returns the Boolean default False.
    ''' </summary>
    Public Shared Function VillBanqRentaSalon(ByVal Book, ByVal sender) As Boolean
        Dim o, p As Object
        Dim strUMB As String = String.Empty
        Dim strUMT As String = String.Empty
        Dim strSQLTarifa As String = String.Empty

        Dim dt As DataTable
        Dim ValBanqUMT As Object = Nothing
        Dim ValBanqUMB As Object = Nothing
        Dim valDiasPermitidosCheckin As Integer
        Try
            If Not Book Is Nothing Then
                For Each o In Book.GBoxControles.Controls
                    For Each p In o.Controls
                        Try
                            If p.GetType.BaseType.Name.ToString.Trim = "DateTimePicker" Then
                                Select Case p.Name.ToString.Trim
                                    Case "DtpUmt"
                                        Call DoNothing(p.Name.ToString.Trim)
                                        strUMT = p.Parent.Name.ToString()

                                    Case "dtpFechaCheckOut"
                                        Call DoNothing(p.Name.ToString.Trim)
                                        ' The Name string is converted to Integer implicitly;
                                        ' non-numeric text throws, is reported by the inner
                                        ' handler, and leaves the day count at 0.
                                        valDiasPermitidosCheckin = p.Parent.Name.ToString()

                                    Case "UmtCheckOut"
                                        Call DoNothing(p.Name.ToString.Trim & " " & o.Name)
                                        ValBanqUMT = p

                                    Case "UmbCheckOut"
                                        Call DoNothing(p.Name.ToString.Trim & " " & o.Name)
                                        ValBanqUMB = p

                                    Case "DtpUmb"
                                        Call DoNothing(p.Name.ToString.Trim & " " & o.Name)
                                        strUMB = p.Parent.Name.ToString()

                                End Select
                            End If
                        Catch ex As Exception
                            MessageBox.Show("excepcion control:" + ex.Message)
                        End Try

                    Next
                Next
            End If

            strSQLTarifa = "Select * from Salon "
            ' Single quotes in the unit codes are doubled so the values stay inside their SQL
            ' string literals.
            strSQLTarifa = strSQLTarifa + " where umt = '" + Replace(strUMT, "'", "''") + "' and umb = '" + Replace(strUMB, "'", "''") + "' "
            Call DoNothing("Ejecutar: " + strSQLTarifa)
            dt = DataAccess.SqlHelper.ExecuteDatatable(strSQLTarifa, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                Dim intPerm As Integer
                ' diasAdicional is the number of days covered by the base price; days beyond it
                ' are priced separately.
                intPerm = dt.Rows(0)("diasAdicional")
                Call DoNothing("dias adicionales:" + Str(intPerm))
                dt.Clear()

                Dim intDiasPromo As Integer = 0
                Dim intDiasPromoPrecio As Integer = 0
                ' Example: 5 days with diasAdicional 3 gives 2 extra days; with 3 or fewer days no
                ' extra-day query runs and the extra price stays 0.
                If valDiasPermitidosCheckin > intPerm Then
                    intDiasPromo = valDiasPermitidosCheckin - intPerm
                    strSQLTarifa = "Select * "
                    strSQLTarifa += "from Promoprecio "
                    strSQLTarifa = strSQLTarifa + " where umt = '" + Replace(strUMT, "'", "''") + "' and umb = '" + Replace(strUMB, "'", "''") + "'"
                    ' Only the row with this fixed fechalimite value supplies the per-day extra
                    ' price; if none matches, extra days cost 0.
                    strSQLTarifa += " and fechalimite = '01/01/01' "

                    dt = DataAccess.SqlHelper.ExecuteDatatable(strSQLTarifa, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
                    If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                        intDiasPromoPrecio = dt.Rows(0)("Precio")
                    End If
                    Call DoNothing("valor promo pagando:" + Str(intDiasPromoPrecio))
                    dt.Clear()
                End If

                Dim intDiasBanqueteNormal As Integer
                ' This equals diasAdicional when there are extra days and the full day count
                ' otherwise.
                intDiasBanqueteNormal = valDiasPermitidosCheckin - intDiasPromo

                Call DoNothing("dias banquete normal:" + Str(intDiasBanqueteNormal))

                strSQLTarifa = "Select * "
                strSQLTarifa += "from Promoprecio "
                strSQLTarifa = strSQLTarifa + " where umt = '" + Replace(strUMT, "'", "''") + "' and umb = '" + Replace(strUMB, "'", "''") + "'"
                ' BETWEEN with identical bounds matches NumDias exactly; Str adds a leading space
                ' for non-negative numbers, which the SQL tolerates.
                strSQLTarifa = strSQLTarifa + " and NumDias between " + Str(intDiasBanqueteNormal) + " and " + Str(intDiasBanqueteNormal) + " "

                Call DoNothing("Consultar salon: " + strSQLTarifa)
                dt = DataAccess.SqlHelper.ExecuteDatatable(strSQLTarifa, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
                Call DoNothing("mando llamar :" + strSQLTarifa)
                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    Dim intDiasBanqNormal As Integer
                    ' Example: base price 1000 for 3 days plus 2 extra days at 100 gives 1200.
                    intDiasBanqNormal = dt.Rows(0)("Precio") + (intDiasPromoPrecio * intDiasPromo)
                    Call DoNothing("valor banquete total:" + Str(intDiasBanqNormal))
                    ' The same total is written into the parent Name of both check-out controls,
                    ' as the duration step does with its day count.
                    ValBanqUMT.Parent.Name = intDiasBanqNormal
                    ValBanqUMB.Parent.Name = intDiasBanqNormal
                    Return True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error fun:" + ex.Message + vbCrLf + ex.StackTrace)
        End Try


    End Function
End Class
