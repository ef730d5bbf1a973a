' Shared handlers on the partial xBook class, each taking a late-bound Book and the sender
' control, that read and write fields through Book.ContratoGeneral. They set a no-billing flag
' from the client code, fill a grid's supplier description from a SQL lookup, write amounts in
' words, and count event days into a package concept. EventoDuracPrecio chains the duration,
' room-rent and totals steps in a fixed order. Each handler catches its own exceptions and reports
' them in a MessageBox instead of rethrowing, so callers get a Boolean (often the default False)
' rather than an error.
Imports LORVAVEX.DATACOM
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRALOGIC
Imports System.ServiceModel.Description
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class xBook
    Public Shared Function Aldevia_NoFacturar(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            ' A blank or missing client leaves the flag untouched; a Nothing value throws on
            ' ToString and lands in the catch.
            If Book.ContratoGeneral IsNot Nothing AndAlso Not String.IsNullOrEmpty(Book.ContratoGeneral.ObtenerValor("Cliente").ToString.Trim) Then
                ' The comparison is trimmed and case-insensitive, so " oj3" counts as "OJ3" and
                ' only that client is billable.
                If Book.ContratoGeneral.ObtenerValor("Cliente").ToString.Trim.ToUpper = "OJ3" Then
                    Book.ContratoGeneral.NoFacturar("NoFacturar", False)
                Else
                    Book.ContratoGeneral.NoFacturar("NoFacturar", True)
                    Book.ContratoGeneral.AsignarValor("NoFacturar", 1)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Aldevia_NoFacturar: {0}", ex.Message))
        End Try
    End Function

    Private Shared Function FillCellFromQuery(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            If Book.ContratoGeneral IsNot Nothing Then
                Dim dgv As DataGridView = DirectCast(sender, DataGridView)
                ' The row key comes from the designer-named column and the search text from
                ' whichever cell is current.
                Dim row As String = dgv.CurrentRow.Cells("DataGridViewTextBoxColumn11").Value
                Dim cell As String = dgv.CurrentCell.Value
                Dim sql As New StringBuilder

                If row IsNot Nothing Then
                    sql.Append("SELECT PROVEEDOR[ProveedorDescripcion] ")
                    sql.Append(" FROM dbo.GNT_CATPROVEEDORES ")
                    sql.Append(" WHERE ROWNUMSFORGE = @row")
                    ' The first pattern already matches anything the other two match, so the
                    ' filter is effectively a case-insensitive "contains".
                    sql.Append(" AND (UPPER(PROVEEDOR) LIKE UPPER('%' + @cell + '%')  OR UPPER(PROVEEDOR) LIKE UPPER(@cell + '%') OR UPPER(PROVEEDOR) LIKE UPPER('%' + @cell))")
                    Dim newVal As String
                    Using conn As New SqlConnection(CONFIG.SystemConnectionString)
                        Using cmd As New SqlCommand(sql.ToString, conn)
                            cmd.Parameters.AddWithValue("@row", row)
                            ' A Nothing cell becomes an empty string, so the pattern is '%%' and
                            ' any supplier with that row key matches.
                            cmd.Parameters.AddWithValue("@cell", If(cell, String.Empty))
                            conn.Open()
                            newVal = CStr(cmd.ExecuteScalar())
                        End Using
                    End Using
                    dgv.CurrentRow.Cells("ProveedorDescripcion").Value = If(newVal, String.Empty)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Click al combo de proveedor, GNT_ConceptosSvcForm: {0}", ex.Message))
        End Try
    End Function
    Public Shared Function TotalAPagarALetra(ByVal Book As Object, ByVal sender As Object) As Boolean
        Try
            If Book.ContratoGeneral IsNot Nothing Then
                Dim total As Decimal = Math.Round(CDbl(Book.ContratoGeneral.ObtenerValor("TotalAPagar")), 2)
                If total > 0 Then
                    ' The total is formatted to exactly two decimals, so the last three characters
                    ' are the separator and the cents.
                    Dim numLen As Integer = Len(Format(total, "#0.00"))
                    Dim LastDigits As String = Mid(Format(total, "#0.00"), numLen - 2)
                    ' Subtracting the fractional tail leaves the whole part. For example, 1234.5
                    ' formats as "1234.50" with a tail of ".50", and the result is Num2Text(1234)
                    ' + " punto 50/100 M.N.".
                    Dim CentimosText As String = CLS_Numeric.Num2Text(CLng(total - LastDigits)) + " punto " + Mid(LastDigits, Len(LastDigits) - 1) + "/100 M.N."
                    If CentimosText.Trim = String.Empty Then
                        Exit Function
                    End If
                    ' The target field name is the text of the sender's parent control. True is
                    ' returned only when this assignment runs; totals of zero or less return
                    ' False.
                    Book.ContratoGeneral.AsignarValor(sender.Parent.Text, CentimosText)
                    Return True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("TotalAPagarALetra: {0}", ex.Message))
        End Try
    End Function
    Public Shared Function NumeroALetra(ByVal Book As Object, ByVal Sender As Object) As Boolean
        Dim Partes As String()
        Dim Valor As String
        Try
            Partes = Sender.Parent.Tag.Split(" ")
            If Partes IsNot Nothing AndAlso Partes.Count() > 0 AndAlso Not String.IsNullOrEmpty(Partes(0)) Then
                Valor = Partes(0)
                Valor = Valor.Replace("$", String.Empty).Replace(",", String.Empty)
                If Book.ContratoGeneral IsNot Nothing Then
                    Book.ContratoGeneral.TotalSonLetra(Sender.Parent.Text, Valor)
                    Return True
                End If
            Else
                MessageBox.Show("Valor Incorrecto")
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error en el proceso de conversión a letra: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Duration runs before rent and totals, but only the duration step's result is returned.
    ''' </summary>
    Public Shared Function EventoDuracPrecio(ByVal Book As Object, ByVal sender As Object) As Boolean
        Dim blnDuracion As Boolean = DuracionEvento(Book, sender)
        RentaSalon(Book, sender)
        Totales(Book, sender)
        Return blnDuracion
    End Function
    Public Shared Function DorrariaDuracionEvento(ByVal Book As Object, ByVal sender As Object) As Boolean
        Dim child As Object = Nothing
        Try
            Dim dt As Date = Nothing
            Dim dtFin As Date = Nothing
            If Book IsNot Nothing Then
                For Each instalacion In Book.ContratoGeneral.Instalaciones
                    For Each item In instalacion.Children
                        ' Only children whose immediate base type is named Paquete take part. If
                        ' several match the same case, the last one visited wins.
                        If item.GetType.BaseType.Name.ToString.Trim = "Paquete" Then
                            Select Case item.Concepto.Concepto.Servicio.ServicioInicio
                                Case OBTENER_FECHAHORA
                                    Try
                                        ' The start picker supplies the start value for the first
                                        ' case and the end value for the second.
                                        dt = DirectCast(item.dtpFechaInico, DateTimePicker).Value
                                    Catch ex As Exception
                                        MessageBox.Show("OBTENER_FECHAHORA: " & ex.Message)
                                    End Try
                                Case OBTENER_FINVALOR
                                    Try
                                        dtFin = DirectCast(item.dtpFechaInico, DateTimePicker).Value
                                    Catch ex As Exception
                                        MessageBox.Show("OBTENER_FINVALOR: " & ex.Message)
                                    End Try
                                Case OBTENER_INICIODIA
                                    Try
                                        child = item
                                    Catch ex As Exception
                                        MessageBox.Show("OBTENER_INICIODIA: " & ex.Message)
                                    End Try
                            End Select
                        End If
                    Next
                Next
            End If
            ' An end earlier than the start is moved forward one day, so an end time that reads
            ' before the start counts as the following day.
            If dt > dtFin Then
                dtFin = DateAdd(DateInterval.Day, 1, dtFin)
            End If
            ' For example, a start at 09:00 and an end at 09:00 three days later give 3. With no
            ' matching packages, both dates stay Date.MinValue and the result is 0.
            Dim dias As Integer = DateDiff("d", dt, dtFin)
            ' Without a package of the OBTENER_INICIODIA kind, nothing is written, yet the
            ' function still returns True.
            If Not IsNothing(child) Then
                child.Concepto.NumeroUnidades = dias
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("DorrariaDuracionEvento: " & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

End Class
