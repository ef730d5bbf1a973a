' Checks invoice series and book numbers typed on a client form before they are used. It reads the
' form's controls late-bound through CallByName and compares their values with rows in the system
' database, doubling single quotes in each value placed into SQL text. A value that conflicts with
' stored data shows a message box and returns False, while a blank or exempt value returns True.
' The grid validators also rewrite cells of the current DataGridView row, and ValidateGridBookRow
' passes control to PopulateGridRow only after its checks succeed.
Imports System.Windows.Forms
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Partial Public Class xBook

    ''' <summary>
    ''' Takes the UEN from the first row of TC_guia_rem and the series from txt_serie. The check
    ''' passes when no active series row has a nonzero last document, or when txt_numero equals that
    ''' last document. Example: with a last document of 120, entering 120 passes and entering 121
    ''' shows the message.
    ''' </summary>
    Public Shared Function eFact_ValidaSerieFacturas(ClientForm As Object, ClaveControl As Object) As Boolean

        ' The return value starts as True; the Catch shows its error message and returns
        ' False.
        eFact_ValidaSerieFacturas = True
        Try

            ' miUEN stays empty when TC_guia_rem has no rows or a blank uen, so the series lookups
            ' then match only rows whose uen is empty.
            Dim miUEN As String = String.Empty

            Dim dt As DataTable = EVRERA.DataAccess.SqlHelper.ExecuteDatatable("SELECT TOP 1 uen FROM TC_guia_rem ", CONFIG.SystemConnectionString)
            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    If dt.Rows(0)("uen").ToString().Trim() <> String.Empty Then

                        miUEN = dt.Rows(0)("uen").ToString().Trim()

                    End If
                End If
            End If

            Dim miSerie As String = CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get).GetValue("txt_serie").ToString.Trim()


            ' ISNULL(MAX(...),0) yields 0 both when no active (estado=1) row exists and when the
            ' largest last document is 0, so either case returns True at once.
            Dim UltimoDocumento As Integer = EVRERA.DataAccess.SqlHelper.ExecuteScalar(String.Format("SELECT ISNULL(MAX(ultimo_documento),0) FROM TC_serie_facturas WHERE uen = '{0}' and serie = '{1}' and ISNULL(estado,0)=1", Replace(miUEN, "'", "''"), Replace(miSerie, "'", "''")), CONFIG.SystemConnectionString)

            If UltimoDocumento = 0 Then
                Return True
            Else
                ' The first query already found a nonzero maximum, so this one returns the largest
                ' nonzero last document of the same active series.
                UltimoDocumento = EVRERA.DataAccess.SqlHelper.ExecuteScalar(String.Format("SELECT ISNULL(MAX(ultimo_documento),0) FROM TC_serie_facturas WHERE uen = '{0}' and serie = '{1}' and ultimo_documento <> 0 and ISNULL(estado,0)=1", Replace(miUEN, "'", "''"), Replace(miSerie, "'", "''")), CONFIG.SystemConnectionString)
                Dim NumeroDocumento As Integer
                ' An empty txt_numero leaves NumeroDocumento at 0, which cannot equal the nonzero
                ' UltimoDocumento here. Non-numeric text makes Convert.ToInt32 throw, and the
                ' Catch reports it.
                If CallByName(ClientForm, ResourceStrings.GetString(1443274691), CallType.Get).txt_numero.Text <> String.Empty Then
                    NumeroDocumento = Convert.ToInt32(CallByName(ClientForm, ResourceStrings.GetString(1443274691), CallType.Get).txt_numero.Text)
                End If


                If NumeroDocumento = UltimoDocumento Then
                    Return True
                Else
                    MsgBox(String.Format("El documento #{0} ya ha sido generado ", miSerie), MsgBoxStyle.OkOnly)
                    Return False

                End If

            End If
        Catch ex As Exception
            MsgBox(String.Format("Error al validar la serie de facturación. {0} ", ex.Message), MsgBoxStyle.OkOnly)
            Return False
        End Try
    End Function

    ' VALIDACIONES DE CAMPOS EN GRIDS
    Private Shared Function CheckGridRowCode(ByVal ClientForm As Object, ByVal DataGridView As Object) As Boolean

        Dim miFoco As System.Windows.Forms.DataGridView
        Try
            ' Assigning the Object argument to a DataGridView converts it at run time. An argument
            ' of another type throws, and this inner Catch returns True, so that row is not
            ' validated.
            Try
                miFoco = DataGridView
            Catch ex As Exception
                Return True
            End Try


            ' Convert.ToString turns Nothing and DBNull into an empty string, so a row with no
            ' item skips the lookups. The second test also skips an item made only of spaces.
            If Not String.IsNullOrEmpty(Convert.ToString(miFoco.CurrentRow.Cells("item").Value)) Then
                If miFoco.CurrentRow.Cells("item").Value.ToString().Trim() <> String.Empty Then


                    Dim miItem As String = miFoco.CurrentRow.Cells("item").Value
                    Dim miValor As String = miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443273427)).Value
                    Dim miCampo As String = CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get).GetValue(ResourceStrings.GetString(1443253080)).ToString.Trim()


                    ' The first query uses the form value, the row's item and the row's value. A
                    ' match stores a column of that row divided by miValor, rounded to 5 decimals;
                    ' for example, 10 / "4" gives 2.5.
                    Dim mwDatos As DataTable = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(ResourceStrings.GetString(1443253108), Replace(miCampo, "'", "''"), Replace(miItem, "'", "''"), Replace(miValor, "'", "''")), CONFIG.SystemConnectionString)

                    If mwDatos IsNot Nothing AndAlso mwDatos.Rows.Count > 0 Then

                        With mwDatos.Rows(0)

                            miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443252341)).Value = Math.Round(.Item(ResourceStrings.GetString(1443252321)) / miValor, 5)
                            Return True

                        End With

                    Else
                        ' With no exact match, a second query by field and item alone is run. A
                        ' column from each row it returns is joined with ", " for the message, so
                        ' "A" and "B" give "A, B".
                        mwDatos = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(ResourceStrings.GetString(1443252382), Replace(miCampo, "'", "''"), Replace(miItem, "'", "''")), CONFIG.SystemConnectionString)

                        If mwDatos IsNot Nothing AndAlso mwDatos.Rows.Count > 0 Then
                            Dim miTexto As String = String.Empty
                            For Each row As DataRow In mwDatos.Rows
                                miTexto = IIf(miTexto = String.Empty, row(ResourceStrings.GetString(1443252591)).ToString(), String.Format("{0}, {1}", miTexto, row(ResourceStrings.GetString(1443252591)).ToString()))

                            Next
                            MsgBox(String.Format(ResourceStrings.GetString(1443252608), miItem, miTexto), MsgBoxStyle.OkOnly)
                            Return False
                        End If
                        ' Neither query returned rows, so a different message is shown.
                        MsgBox(ResourceStrings.GetString(1443252674), MsgBoxStyle.OkOnly)
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            ' This path and any other that skips a Return reach End Function, so the function
            ' returns the Boolean default, False.
            MsgBox(String.Format(ResourceStrings.GetString(1443253789), ex.Message), MsgBoxStyle.OkOnly)
        End Try
    End Function

    ''' <summary>
    ''' Reads a book number from a nested property of the grid and lets blank or exempt numbers
    ''' through. The number is rejected if one query finds it in use, or if another finds it under a
    ''' code other than txt_numero. On success the number is handed to a method on the form.
    ''' </summary>
    Private Shared Function ValidateBookNumber(ByVal ClientForm As Object, ByVal DataGridView As Object) As Boolean

        Dim miNumero As String
        Dim miCodigo As Integer
        Try
            miNumero = CallByName(CallByName(DataGridView, ResourceStrings.GetString(1443267820), CallType.Get), ResourceStrings.GetString(1443272061), CallType.Get)

            Try
                ' An empty or non-numeric txt_numero gives miCodigo 0, so any match found by the
                ' second query with a nonzero code counts as a conflict.
                miCodigo = Convert.ToInt32(CallByName(ClientForm, ResourceStrings.GetString(1443274691), CallType.Get).txt_numero.Text)
            Catch ex As Exception
                miCodigo = 0
            End Try

            ' Each prefix is tested only when the number is long enough to hold it, so
            ' shorter numbers such as "AB1" still reach the lookups below.
            Try
                ' Or does not short-circuit, so a Nothing miNumero still reaches Trim and throws.
                ' The Catch below turns that into True.
                If miNumero = String.Empty Or miNumero.Trim() = ResourceStrings.GetString(1443273403) Then
                    Return True
                End If
                If miNumero.Length >= 2 AndAlso miNumero.Substring(0, 2).ToUpper() = ResourceStrings.GetString(1443253792) Then
                    Return True
                End If
                If miNumero.Length >= 5 AndAlso miNumero.Substring(0, 5).ToUpper() = ResourceStrings.GetString(1443253801) Then
                    Return True
                End If
            Catch ex As Exception
                Return True
            End Try

            Dim miBook As New CLS_Book()
            ' Calls a method of CLS_Book by name with a value read from the form. The CLS_BookInfo
            ' it returns supplies the header and detail table names for both queries.
            Dim miInfo As CLS_BookInfo = CallByName(miBook, ResourceStrings.GetString(1443253853), CallType.Method, CallByName(ClientForm, ResourceStrings.GetString(1443268825), CallType.Get))

            Dim miSqlConsulta As String
            ' A number that starts with a digit is searched as a whole. Otherwise its first
            ' character is passed as a prefix and the rest as the number, so "F123" becomes "F"
            ' and "123".
            If IsNumeric(miNumero.Substring(0, 1)) Then
                miSqlConsulta = String.Format(ResourceStrings.GetString(1443253839), miInfo.HeaderTableName, miInfo.DetailTableName, Replace(miNumero, "'", "''"), Replace(miNumero.ToString(), "'", "''"))
            Else
                miSqlConsulta = String.Format(ResourceStrings.GetString(1443254167), miInfo.HeaderTableName, miInfo.DetailTableName, Replace(miNumero, "'", "''"), Replace(miNumero.Substring(1), "'", "''"), Replace(miNumero.Substring(0, 1), "'", "''"))
            End If

            Dim miResult As New DataTable()
            miResult = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(miSqlConsulta, CONFIG.SystemConnectionString)
            If miResult.Rows.Count > 0 Then
                MessageBox.Show(String.Format(ResourceStrings.GetString(1443253465), miResult.Rows(0)(ResourceStrings.GetString(1443253535)).ToString(), miResult.Rows(0)(ResourceStrings.GetString(1443273541)).ToString()))
                Return False
            End If

            ' Unlike the first query, this one always splits off the first character, so "123" is
            ' passed as "1" and "23".
            Dim miSqlComando As String = String.Format(ResourceStrings.GetString(1443253516), miInfo.HeaderTableName, miInfo.DetailTableName, Replace(miNumero, "'", "''"), Replace(miNumero.Substring(1), "'", "''"), Replace(miNumero.Substring(0, 1), "'", "''"))
            Dim miResult2 As New DataTable()
            miResult2 = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(miSqlComando, CONFIG.SystemConnectionString)
            ' A match whose code equals miCodigo passes. This lets the document being edited keep
            ' its own number.
            If miResult2.Rows.Count > 0 AndAlso miCodigo <> Convert.ToInt32(miResult2.Rows(0)(ResourceStrings.GetString(1443272622)).ToString()) Then
                MessageBox.Show(String.Format(ResourceStrings.GetString(1443263057), miResult2.Rows(0)(ResourceStrings.GetString(1443272622)).ToString()))
                Return False
            End If

            ' Runs a method on an object read from the form, passing a resource name and the
            ' accepted number.
            CallByName(CallByName(ClientForm, ResourceStrings.GetString(1443272486), CallType.Get), ResourceStrings.GetString(1443281434), CallType.Method, ResourceStrings.GetString(1443263087), miNumero)
            Return True
        Catch ex As Exception
            MsgBox(String.Format(ResourceStrings.GetString(1443263135), ex.Message), MsgBoxStyle.OkOnly)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits the value typed in the current row into a prefix cell and a number cell. It then runs
    ''' the same two database checks as ValidateBookNumber and fills the row through
    ''' PopulateGridRow.
    ''' </summary>
    Private Shared Function ValidateGridBookRow(ByVal ClientForm As Object, ByVal DataGridView As Object) As Boolean

        Dim miFoco As System.Windows.Forms.DataGridView
        Dim miValor As String
        Dim miNumero As String
        Dim miCodigo As Integer
        Try
            Try
                miFoco = DataGridView
            Catch ex As Exception
                Return True
            End Try

            ' IsDBNull maps a database null to an empty string. A Nothing cell is also caught, by
            ' String.IsNullOrEmpty below.
            miValor = IIf(IsDBNull(miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value), String.Empty, miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263142)).Value)
            ' Both target cells are reset before parsing, so a blank value leaves the row with an
            ' empty prefix and a zero number.
            miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263198)).Value = String.Empty
            miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263223)).Value = 0
            If String.IsNullOrEmpty(miValor) Then
                Return True
            End If
            ' "45" goes to the number cell whole and leaves the prefix empty. "B45" puts "B" in
            ' the prefix cell and "45" in the number cell.
            If IsNumeric(miValor) Then
                miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263223)).Value = miValor
            Else
                miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263198)).Value = miValor.Substring(0, 1)
                miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263223)).Value = miValor.Substring(1)
            End If

            miNumero = miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263223)).Value

            Try
                miCodigo = Convert.ToInt32(CallByName(ClientForm, ResourceStrings.GetString(1443274691), CallType.Get).txt_numero.Text)
            Catch ex As Exception
                miCodigo = 0
            End Try

            ' No prefix exemptions are tested here, unlike ValidateBookNumber; only blank numbers
            ' and the single configured value return early.
            If miNumero = String.Empty Or miNumero.Trim() = ResourceStrings.GetString(1443273403) Then
                Return True
            End If

            Dim miBook As New CLS_Book()
            Dim miInfo As CLS_BookInfo = CallByName(miBook, ResourceStrings.GetString(1443253853), CallType.Method, CallByName(ClientForm, ResourceStrings.GetString(1443268825), CallType.Get))

            Dim miSqlConsulta As String = String.Format(ResourceStrings.GetString(1443263212), miInfo.HeaderTableName, miInfo.DetailTableName, Replace(miNumero, "'", "''"), Replace(miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263198)).Value, "'", "''"))
            Dim miResult As New DataTable()
            miResult = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(miSqlConsulta, CONFIG.SystemConnectionString)
            If miResult.Rows.Count > 0 Then
                MessageBox.Show(String.Format(ResourceStrings.GetString(1443253465), miResult.Rows(0)(ResourceStrings.GetString(1443253535)).ToString(), miResult.Rows(0)(ResourceStrings.GetString(1443273541)).ToString()))
                Return False
            End If

            Dim miSqlComando As String = String.Format(ResourceStrings.GetString(1443262558), miInfo.HeaderTableName, miInfo.DetailTableName, Replace(miNumero, "'", "''"), Replace(miFoco.CurrentRow.Cells(ResourceStrings.GetString(1443263198)).Value, "'", "''"))
            Dim miResult2 As New DataTable()
            miResult2 = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(miSqlComando, CONFIG.SystemConnectionString)
            If miResult2.Rows.Count > 0 AndAlso miCodigo <> Convert.ToInt32(miResult2.Rows(0)(ResourceStrings.GetString(1443272622)).ToString()) Then
                MessageBox.Show(String.Format(ResourceStrings.GetString(1443262898), miResult2.Rows(0)(ResourceStrings.GetString(1443272622)).ToString()))
                Return False
            End If

            ' The row is populated only after both checks pass, so a rejected number leaves the
            ' row holding just the split cells.
            PopulateGridRow(ClientForm, DataGridView)
            Return True
        Catch ex As Exception
            MsgBox(String.Format(ResourceStrings.GetString(1443262912), ex.Message), MsgBoxStyle.OkOnly)
            Return False
        End Try
    End Function
End Class
