' Four shared validators for accounting catalog entries, each returning True to accept or False to
' reject after showing a MessageBox. They read Parametro and Objeto through late-bound member
' access and query the system database with SqlHelper over CONFIG.SystemConnectionString.
' ValidateAccountCodeEntry and ValidateBookRelation follow the same pattern: find a header row by
' Tipo, then require that the entered Codigo appears among that header's detail rows. No state is
' shared between the methods, and each one catches its own exceptions.
Imports System.Windows.Forms
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks

Partial Public Class xBook

#Region "@@ Funciones privadas @@"
    ''' <summary>
    ''' Checks a deactivation only when Objeto.Tabla.Text is non-blank and Parametro.Eliminar.Text
    ''' is blank or "S". Otherwise it returns True without querying.
    ''' </summary>
    Private Shared Function ValidateAccountingSystemSetup(Parametro As Object, Objeto As Object) As Boolean
        Dim tabla As String
        Dim TablasHijas As DataTable
        Dim ValidarEliminar As Boolean = True

        Try
            If Not String.IsNullOrEmpty(Objeto.Tabla.Text.Trim) AndAlso (Parametro.Eliminar.Text.Trim = String.Empty Or Parametro.Eliminar.Text.ToUpper = "S") Then
                tabla = Objeto.Tabla.Text
                ' Looks in sysobjects for user tables (xtype 'U') matching both LIKE patterns.
                ' Underscore is a single-character wildcard in LIKE, so the patterns mean "starts
                ' with C plus any character" and "contains any character followed by tabla". For
                ' example, tabla "BANCOS" matches C_AUXILIARES_BANCOS. Doubling apostrophes keeps
                ' the value inside the literal, but % or _ in tabla still act as wildcards.
                TablasHijas = SqlHelper.ExecuteDatatable(String.Format("SELECT name FROM dbo.sysobjects WHERE xtype = 'U' AND name LIKE 'C_%' AND name LIKE '%_{0}%'", tabla.Replace("'", "''")), CONFIG.SystemConnectionString)
                If Not TablasHijas Is Nothing Then
                    If TablasHijas.Rows.Count > 0 Then
                        MessageBox.Show("Existen transacciones asociadas, por tal motivo no se puede Desactivar" & vbCrLf & vbCrLf &
                        "Verificar las siguientes Transacciones:" & vbCrLf &
                        vbCrLf & "AUXILIARES(IGNORE)", "Advertencia",
                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        ' Any matching table counts as a dependent transaction and blocks the
                        ' deactivation.
                        ValidarEliminar = False
                    End If
                End If
            End If

        Catch ex As Exception
            ' After an exception the method returns whatever ValidarEliminar already holds, which
            ' is still True unless a match was found first.
            MessageBox.Show(String.Format("No se pudo validar el estado Eliminar {0}", ex.Message))
        End Try

        Return ValidarEliminar
    End Function

    ''' <summary>
    ''' Returns True without querying when Tipo or Codigo is blank. Any exception, such as a
    ''' non-numeric Id in CInt, ends in the catch and returns False.
    ''' </summary>
    Private Shared Function ValidateAccountCodeEntry(Parametro As Object, Objeto As Object) As Boolean
        Dim Titulo As String
        Dim Tipo As String
        Dim Codigo As String
        Dim DT_Objeto As DataTable

        Try
            Tipo = String.Empty
            If Not Parametro.Registro.Valores Is Nothing Then
                Tipo = Parametro.Registro.Valores.Item("Tipo").ToString().Trim()
            End If
            Codigo = String.Empty
            If Not Parametro.Registro.Valores Is Nothing Then
                Codigo = Parametro.Registro.Valores.Item("Codigo").ToString().Trim()
            End If
            If Not String.IsNullOrEmpty(Tipo) And Not String.IsNullOrEmpty(Codigo) Then
                DT_Objeto = Nothing
                ' Only the first C_AUXILIARES row, ordered by Id, whose Codigo equals Tipo is
                ' used. String.Concat appends the ORDER BY clause to the WHERE clause.
                DT_Objeto = SqlHelper.ExecuteDatatable(String.Concat("SELECT * FROM C_AUXILIARES" + " WHERE Codigo='" + Tipo.Replace("'", "''") + "'", " ORDER BY Id ASC"), CONFIG.SystemConnectionString)
                If Not DT_Objeto Is Nothing Then
                    If DT_Objeto.Rows.Count > 0 Then
                        Titulo = String.Empty
                        Titulo = DT_Objeto.Rows(0)("Titulo").ToString().Trim()

                        ' A Titulo of N, S or X on that row rejects the entry. The message here
                        ' talks about deactivating, and it is shown for any Codigo other than
                        ' "AUXILIARES".
                        If (Titulo = "N" Or Titulo = "S" Or Titulo = "X") And Codigo <> "AUXILIARES" Then
                            MessageBox.Show("Existen transacciones asociadas, por tal motivo no se puede Desactivar" & vbCrLf & vbCrLf &
                                            "Verificar las siguientes Transacciones:" & vbCrLf &
                                            vbCrLf & "AUXILIARES", String.Empty,
                                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Return False
                        End If

                        If (Titulo = "N" Or Titulo = "S" Or Titulo = "X") And Codigo = "AUXILIARES" Then
                            ' For Codigo "AUXILIARES" the record's Tipo is also cleared through
                            ' Asignar before the rejection.
                            Parametro.Registro.Valores.Asignar("Tipo", String.Empty)
                            MessageBox.Show("Existen transacciones asociadas, por tal motivo no se puede Eliminar",
                                            String.Empty,
                                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Return False
                        End If
                    End If
                End If
                Dim Dt_EstructuraAuxiliar As DataTable = Nothing
                ' Repeats the same header lookup, but fetches only Id, which becomes the key for
                ' the detail rows.
                Dt_EstructuraAuxiliar = SqlHelper.ExecuteDatatable(String.Concat("SELECT Id FROM C_AUXILIARES" + " WHERE Codigo='" + Tipo.Replace("'", "''") + "'", " ORDER BY Id ASC"), CONFIG.SystemConnectionString)
                If Not Dt_EstructuraAuxiliar Is Nothing AndAlso Dt_EstructuraAuxiliar.Rows.Count > 0 Then
                    Dim dt_Validaciones As DataTable
                    Dim IdPrincipal As Integer = 0
                    IdPrincipal = CInt(Dt_EstructuraAuxiliar.Rows(0)("Id").ToString().Trim())
                    dt_Validaciones = Nothing
                    ' IdPrincipal is sent as a quoted string literal, so the database has to
                    ' convert it to match the column.
                    dt_Validaciones = SqlHelper.ExecuteDatatable(String.Concat("SELECT * FROM C_AUXILIARES_DETALLE" + " WHERE IdPrincipal='" + CStr(IdPrincipal) + "'", " ORDER BY Id ASC"), CONFIG.SystemConnectionString)
                    If Not dt_Validaciones Is Nothing Then
                        ' A header with no detail rows places no restriction on Codigo.
                        If dt_Validaciones.Rows.Count = 0 Then Return True
                        ' DataTable.Select filters the loaded rows in memory and returns an empty
                        ' array when nothing matches. For example, details "01" and "02" with
                        ' Codigo "03" give Length 0, so the entry is rejected and
                        ' Objeto.Tabla.Text is cleared.
                        Dim Dr_Validacion() As DataRow = dt_Validaciones.Select("Codigo='" + Codigo.Replace("'", "''") + "'")
                        If Not Dr_Validacion Is Nothing AndAlso Dr_Validacion.Length <= 0 Then
                            MessageBox.Show("Esta despliega cuentas contables en Ventas" + vbCrLf +
                                         "Por favor asocie al menos una cuenta a la Estructura a Auxiliares",
                                         String.Empty,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Asterisk)
                            Objeto.Tabla.Text = String.Empty
                            Return False
                        End If
                    End If
                End If
            End If
            ' Reached when the codes are blank, when no header row exists, or when the detail
            ' check passes.
            Return True

        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo validar el Código del Auxiliar " + ex.Message))
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Works like ValidateAccountCodeEntry, but the header and detail table names come from the
    ''' book linked to the accounting system record identified by Parametro.Id.
    ''' </summary>
    Private Shared Function ValidateBookRelation(Parametro As Object, Objeto As Object) As Boolean
        Dim Cuenta As CLS_AccountingSystemInfo
        Dim NomTablaPrincipal As String
        Dim NomTablaDetalle As String
        Dim Codigo As Integer

        Try
            Codigo = Parametro.Id

            ' An Id of 0 skips validation entirely.
            If Codigo = 0 Then Return True

            Cuenta = New CLS_AccountingSystemBAL().GetEntityObjects(Codigo)

            ' A missing record, or one with Id 0, or one with no linked book
            ' (BookRelacionCuentaDepto <= 0), passes without any checks.
            If Cuenta Is Nothing OrElse Cuenta.Id = 0 Then Return True

            If Cuenta.BookRelacionCuentaDepto <= 0 Then Return True

            NomTablaPrincipal = String.Empty
            If Not Parametro.Registro.Valores Is Nothing Then
                NomTablaPrincipal = Parametro.Registro.Valores.Item("Tipo").ToString().Trim()
            End If

            NomTablaDetalle = String.Empty
            If Not Parametro.Registro.Valores Is Nothing Then
                NomTablaDetalle = Parametro.Registro.Valores.Item("Codigo").ToString().Trim()
            End If

            If Not String.IsNullOrEmpty(NomTablaPrincipal) And Not String.IsNullOrEmpty(NomTablaDetalle) Then
                ' GetBook resolves the linked book, whose HeaderTableName and DetailTableName name
                ' the tables queried below.
                Dim Book As CLS_BookInfo = New CLS_Book().GetBook(Cuenta.BookRelacionCuentaDepto)

                ' The thrown exception is caught below, where it shows the message and returns
                ' False. Only HeaderTableName is checked here, so an empty DetailTableName
                ' produces invalid SQL that also ends in the catch.
                If Book Is Nothing OrElse String.IsNullOrEmpty(Book.HeaderTableName) Then Throw New Exception("No se encontrado información del Libro o la Tabla Principal")

                Dim dt_Object As DataTable = Nothing
                ' The table name is inserted exactly as stored in the book record. Only the Codigo
                ' value is quote-escaped.
                dt_Object = SqlHelper.ExecuteDatatable(String.Concat(
                                                        String.Concat("SELECT * FROM " + Book.HeaderTableName,
                                                                      " WHERE Codigo='", NomTablaPrincipal.Replace("'", "''"), "'"),
                                                        " ORDER BY Id ASC"), CONFIG.SystemConnectionString)

                If Not dt_Object Is Nothing AndAlso dt_Object.Rows.Count > 0 Then
                    Dim dt_Validaciones As DataTable
                    Dim IdPrincipal As Integer = 0
                    ' Only the first header row by Id is used, as in ValidateAccountCodeEntry.
                    IdPrincipal = CInt(dt_Object.Rows(0)("Id").ToString().Trim())

                    dt_Validaciones = Nothing
                    dt_Validaciones = SqlHelper.ExecuteDatatable(String.Concat(
                                            String.Concat("SELECT * FROM " + Book.DetailTableName,
                                            " WHERE IdPrincipal='", CStr(IdPrincipal), "'"),
                                            " ORDER BY Id ASC"),
                                            CONFIG.SystemConnectionString)

                    If Not dt_Validaciones Is Nothing Then
                        ' No detail rows means any Codigo is accepted.
                        If dt_Validaciones.Rows.Count = 0 Then Return True

                        Dim Dr_Validacion() As DataRow
                        Dr_Validacion = dt_Validaciones.Select("Codigo='" + NomTablaDetalle.Replace("'", "''") + "'")

                        ' An empty Select result means the entered Codigo is not among the detail
                        ' codes, so the entry is rejected and Objeto.Tabla.Text is cleared.
                        If Not Dr_Validacion Is Nothing AndAlso Dr_Validacion.Length <= 0 Then
                            MessageBox.Show("Esta despliega cuentas contables en Ventas" + vbCrLf +
                                         "Por favor asocie al menos una cuenta a la Estructura a Auxiliares",
                                         String.Empty,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Asterisk)
                            Objeto.Tabla.Text = String.Empty
                            Return False
                        End If
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo validar el Código " & vbCrLf & "{0}", ex.Message))
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Rejects a Titulo that another code already uses in the table named
    ''' C_&lt;Tipo&gt;_&lt;Codigo&gt;. All three values come from Parametro.Fila, and the current
    ''' code comes from Parametro.Actual.
    ''' </summary>
    Private Shared Function ValidateDescriptionUniqueness(Parametro As Object, Objeto As Object) As Boolean
        Dim NomTablaPrincipal As String
        Dim NomTablaDetalle As String
        Dim Titulo As String
        Dim CodigoActual As String
        Try
            NomTablaPrincipal = String.Empty
            If Not Parametro.Fila Is Nothing Then
                NomTablaPrincipal = Parametro.Fila.Item("Tipo").ToString().Trim()
            End If
            NomTablaDetalle = String.Empty
            If Not Parametro.Fila Is Nothing Then
                NomTablaDetalle = Parametro.Fila.Item("Codigo").ToString().Trim()
            End If
            Titulo = String.Empty
            If Not Parametro.Fila Is Nothing Then
                Titulo = Parametro.Fila.Item("Titulo").ToString().Trim()
            End If
            CodigoActual = String.Empty
            ' The current code is upper-cased, while the code read from the table at the
            ' comparison is only trimmed.
            If Parametro.Actual.Codigo.ToUpper <> String.Empty Then
                CodigoActual = Parametro.Actual.Codigo.ToUpper
            End If
            ' When any of Tipo, Codigo or Titulo is blank, no query runs and the method returns
            ' True.
            If Not String.IsNullOrEmpty(NomTablaPrincipal) And Not String.IsNullOrEmpty(NomTablaDetalle) And Not String.IsNullOrEmpty(Titulo) Then
                Dim Consulta As String = String.Empty
                Dim dt_Validaciones As DataTable = Nothing
                Consulta = "SELECT Codigo FROM "
                ' Builds the name as a bracketed identifier and doubles any "]" so the name cannot
                ' close the bracket early. For example, Tipo "AUX" and Codigo "CTA" give
                ' [C_AUX_CTA].
                Consulta = Consulta + "[C_" + NomTablaPrincipal.Replace("]", "]]") + "_" + NomTablaDetalle.Replace("]", "]]") + "]" + " WHERE Titulo='" + Titulo.Replace("'", "''") + "'"
                Consulta += " ORDER BY Codigo ASC"
                dt_Validaciones = SqlHelper.ExecuteDatatable(Consulta, CONFIG.SystemConnectionString)
                If Not dt_Validaciones Is Nothing Then
                    ' No row with this Titulo means the name is unique.
                    If dt_Validaciones.Rows.Count = 0 Then Return True
                    ' Only the lowest Codigo holding the Titulo is compared. For example, if
                    ' "Caja" exists under "002", editing 002 passes, while 005 is rejected with a
                    ' message naming 002.
                    Dim CodigoExistente As String = dt_Validaciones.Rows(0)("Codigo").ToString().Trim()
                    If CodigoActual <> CodigoExistente Then
                        MessageBox.Show("El Nombre ya Existe en el Código '" + CodigoExistente + "'", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Return False
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo validar el Título " & vbCrLf & "{0}", ex.Message))
        End Try
        ' Reached only after an exception, so an error rejects the value.
        Return False
    End Function
#End Region


End Class
