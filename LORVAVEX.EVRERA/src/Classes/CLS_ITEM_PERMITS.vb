' Loads and stores menu-option permissions kept in SQL tables, holding them in memory as a list of
' type and code entries that can be checked without another query. The shared Get methods build
' SQL text, run it through DataAccess.SqlHelper and turn each result row into a CLS_ITEM_INFO.
' SavePermissions goes the other way, writing the entries flagged Permit for one group. Overloads
' without a connection string or login fall back to [GLOBAL].CONFIG.PassConnectionString and
' [GLOBAL].gUsuario.Login, and every value placed in SQL text first passes through SqlText.
Imports System.Text

Namespace Classes
Public Class CLS_ITEM_PERMITS

    ''' <summary>
    ''' May be Nothing, which HasPermission treats as no permission and SavePermissions treats as
    ''' nothing to insert.
    ''' </summary>
    Public Property Items As List(Of CLS_ITEM_INFO)

    Public Class CLS_ITEM_INFO

        Public Property Type As String
        Public Property Code As String
        Public Property Description As String
        ''' <summary>
        ''' Read only by SavePermissions to choose which rows to insert; HasPermission matches on
        ''' Type and Code whatever this flag holds.
        ''' </summary>
        Public Property Permit As Boolean
        Public Property PageName As String

    End Class

    ''' <summary>
    ''' Matches on Code alone and ignores Type, trimming both sides and comparing without regard to
    ''' case, so an entry with Code " ab1 " matches ItemCode "AB1". Entries with a blank Code never
    ''' match, and an empty or missing list or a blank ItemCode returns False before any search.
    ''' </summary>
    Public Function HasPermission(ItemCode As String)

        If Me.Items Is Nothing OrElse Me.Items.Count <= 0 OrElse String.IsNullOrWhiteSpace(ItemCode) Then Return False

        Return Me.Items.Find(Function(info) If(String.IsNullOrWhiteSpace(info.Code),
                                             False,
                                             info.Code.Trim.Equals(ItemCode.Trim, StringComparison.OrdinalIgnoreCase))) IsNot Nothing

    End Function

    ''' <summary>
    ''' Both Type and Code must match, each trimmed and compared ignoring case. An entry whose Type
    ''' matches but whose Code differs yields False, so Find returns non-Nothing only for a full
    ''' match.
    ''' </summary>
    Public Function HasPermission(ItemType As String, ItemCode As String)

        If Me.Items Is Nothing OrElse Me.Items.Count <= 0 OrElse
            String.IsNullOrWhiteSpace(ItemType) OrElse String.IsNullOrWhiteSpace(ItemCode) Then Return False

        Return Me.Items.Find(Function(info) If(String.IsNullOrWhiteSpace(info.Type) OrElse
                                                     String.IsNullOrWhiteSpace(info.Code),
                                                 False,
                                                 If(info.Type.Trim.Equals(ItemType.Trim, StringComparison.OrdinalIgnoreCase),
                                                                 info.Code.Trim.Equals(ItemCode.Trim, StringComparison.OrdinalIgnoreCase),
                                                                 False))) IsNot Nothing

    End Function

    Public Function SavePermissions(GroupCode As String) As Integer

        Return Me.SavePermissions(GroupCode, [GLOBAL].CONFIG.PassConnectionString)

    End Function

    Public Function SavePermissions(GroupCode As String, PassConnectionString As String) As Integer

        Try

            ' A blank group returns the Integer default of 0 without touching the database.
            If String.IsNullOrWhiteSpace(GroupCode) Then Exit Function

            Dim strQuery As New StringBuilder

            ' The batch always opens with this SQL comment line, so when no entry qualifies the
            ' executed text holds only the comment.
            strQuery.AppendLine(String.Format("-- PROCESANDO PERMISOS DE MENÚ DE OPCIONES PARA EL GRUPO {0}", SqlText(GroupCode.Trim)))

            If Me.Items IsNot Nothing AndAlso Me.Items.Count > 0 Then

                Dim strValues As New StringBuilder

                For Each peItem In Me.Items

                    ' Only permitted entries that have both a Type and a Code become rows; all
                    ' others are skipped.
                    If peItem.Permit AndAlso Not String.IsNullOrWhiteSpace(peItem.Type) AndAlso
                        Not String.IsNullOrWhiteSpace(peItem.Code) Then

                        ' A comma goes before every tuple except the first, which is detected by
                        ' the builder still being blank. Two qualifying entries therefore give
                        ' ('G','T1','C1'), then a line break, then ('G','T2','C2').
                        If Not String.IsNullOrWhiteSpace(strValues.ToString) Then
                            strValues.AppendLine(",")
                        End If

                        strValues.AppendFormat("('{0}','{1}','{2}')", SqlText(GroupCode.Trim), SqlText(peItem.Type.Trim), SqlText(peItem.Code.Trim))

                    End If

                Next

                If Not String.IsNullOrWhiteSpace(strValues.ToString) Then

                    ' All collected tuples go out in a single multi-row INSERT statement.
                    strQuery.AppendLine("INSERT INTO PERMISOS_MENUOPCION_GRUPO(Grupo,Tipo,Item) VALUES")
                    strQuery.AppendLine(strValues.ToString)

                End If

            End If

            ' Returns whatever row count SqlHelper.ExecuteNonQuery reports for the whole batch.
            Return DataAccess.SqlHelper.ExecuteNonQuery(strQuery.ToString, PassConnectionString)

        Catch ex As Exception
            ' Any failure, including one raised inside SqlHelper, is rethrown as a plain Exception
            ' whose message is prefixed to the original message text.
            Throw New Exception(String.Format("Error al procesar permisos de menú de opciones: {0}", ex.Message))
        End Try

    End Function

    Public Shared Function GetMenuOptionGroupPermissions(GroupCode As String) As List(Of CLS_ITEM_INFO)

        Return CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions(GroupCode, [GLOBAL].CONFIG.PassConnectionString)

    End Function

    Public Shared Function GetMenuOptionGroupPermissions(GroupCode As String, PassConnectionString As String) As List(Of CLS_ITEM_INFO)

        Try

            Dim lstPermits As New List(Of CLS_ITEM_INFO)

            Dim strQuery As New StringBuilder
            strQuery.AppendLine(String.Format("SELECT * FROM PERMISOS_MENUOPCION_GRUPO WHERE GRUPO = '{0}'", SqlText(GroupCode)))

            Dim dtbData As DataTable = DataAccess.SqlHelper.ExecuteDatatable(strQuery.ToString, PassConnectionString)

            If dtbData IsNot Nothing AndAlso dtbData.Rows.Count > 0 Then

                For Each drwRow As DataRow In dtbData.Rows

                    Dim objPermit As New CLS_ITEM_INFO

                    With objPermit

                        ' Rows in this table are stored grants, so every loaded entry is marked
                        ' Permit, and passing the list back to SavePermissions would insert the
                        ' same rows again.
                        .Permit = True

                        ' A DBNull column leaves Type or Code as Nothing, and HasPermission then
                        ' never matches that entry.
                        If Not IsDBNull(drwRow("Tipo")) Then .Type = drwRow("Tipo").ToString

                        If Not IsDBNull(drwRow("Item")) Then .Code = drwRow("Item").ToString

                    End With

                    lstPermits.Add(objPermit)

                Next

            End If

            Return lstPermits

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener permisos de menú de opciones de grupo: {0}", ex.Message))
        End Try

    End Function

    Public Shared Function GetMenuOptionPermissions(ItemType As String, OptionKey As String) As CLS_ITEM_PERMITS

        Return CLS_ITEM_PERMITS.GetMenuOptionPermissions([GLOBAL].gUsuario.Login, ItemType, OptionKey)

    End Function

    Public Shared Function GetMenuOptionPermissions(UserLogin As String, ItemType As String, OptionKey As String) As CLS_ITEM_PERMITS

        Return CLS_ITEM_PERMITS.GetMenuOptionPermissions(UserLogin, ItemType, OptionKey, [GLOBAL].CONFIG.PassConnectionString)

    End Function

    Public Shared Function GetMenuOptionPermissions(UserLogin As String, ItemType As String, OptionKey As String, PassConnectionString As String) As CLS_ITEM_PERMITS

        Try

            Dim objPer As New CLS_ITEM_PERMITS

            With objPer
                ' Items is created even when no rows come back, so callers get an empty list
                ' rather than Nothing.
                .Items = New List(Of CLS_ITEM_INFO)
            End With

            Dim dtbData As DataTable = GetMenuOptionPermissionsTable(UserLogin, ItemType, OptionKey, PassConnectionString)

            If dtbData IsNot Nothing AndAlso dtbData.Rows.Count > 0 Then

                For Each drwRow As DataRow In dtbData.Rows

                    Dim objPermit As New CLS_ITEM_INFO

                    With objPermit
                        ' Permit stays False here, which HasPermission does not read. The column
                        ' names come from the aliases TIPO and CODIGO in the #PERMISOS temp table.
                        .Type = drwRow("Tipo").ToString
                        .Code = drwRow("CODIGO").ToString
                    End With

                    objPer.Items.Add(objPermit)

                Next

            End If

            Return objPer

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener permisos de menú de opciones: {0}", ex.Message))
        End Try

    End Function

    Public Shared Function GetMenuOptionPermissionsTable(ItemType As String,
                                                           OptionKey As String) As DataTable

        Return CLS_ITEM_PERMITS.GetMenuOptionPermissionsTable([GLOBAL].gUsuario.Login, ItemType, OptionKey)

    End Function

    Public Shared Function GetMenuOptionPermissionsTable(UserLogin As String,
                                                           ItemType As String,
                                                           OptionKey As String) As DataTable

        Return CLS_ITEM_PERMITS.GetMenuOptionPermissionsTable(UserLogin, ItemType, OptionKey, [GLOBAL].CONFIG.PassConnectionString)

    End Function

    Public Shared Function GetMenuOptionPermissionsTable(UserLogin As String,
                                                           ItemType As String,
                                                           OptionKey As String,
                                                           PassConnectionString As String) As DataTable

        Try

            Dim sbdData As New StringBuilder

            sbdData.AppendLine(String.Format("-- PERMISOS DE MENÚ DE OPCIONES PARA EL USUARIO {0}", SqlText(UserLogin)))
            ' An @OPCION of '*' turns off the item filter in the PAI join, while any other value
            ' must equal PAI.ITEM exactly. SQL Server cuts values longer than the declared VARCHAR
            ' sizes when it assigns them.
            sbdData.AppendLine(String.Format("DECLARE @OPCION VARCHAR(50) = '{0}'", SqlText(OptionKey)))
            sbdData.AppendLine(String.Format("DECLARE @TIPO VARCHAR(2) = '{0}'", SqlText(ItemType)))
            sbdData.AppendLine("")
            sbdData.AppendLine("-- BORRAR TEMPORALES (SI EXISTE)")
            ' Dropping any leftover #PERMISOS first lets the batch run again on a connection where
            ' the temp table still exists, because SELECT INTO fails on an existing table.
            sbdData.AppendLine("IF(OBJECT_ID('TEMPDB.DBO.#PERMISOS') IS NOT NULL) DROP TABLE #PERMISOS")
            sbdData.AppendLine("-- PERMISOS DE USUARIO")
            sbdData.AppendLine("SELECT DISTINCT GU.Usuario AS USUARIO,MOG.Tipo AS TIPO,MOG.Item AS CODIGO " &
                               "INTO #PERMISOS " &
                               "FROM Grupos_Usuario GU WITH(NOLOCK)")
            ' Within PAI, the compared type is ITEM when TIPO is 'O' and TIPO otherwise; a row
            ' with TIPO 'O' and ITEM 'X1' passes only when @TIPO is 'X1'. AIG rows count only
            ' where PERMISO = 1.
            sbdData.AppendLine("INNER JOIN ITEMS_GRUPOS IG WITH(NOLOCK) ON IG.Grupo = GU.Grupo " &
                               "INNER JOIN PERMISOS_APLICACIONES_ITEMS_GRUPO AIG WITH(NOLOCK) ON AIG.GRUPO = IG.GRUPO " &
                               "AND AIG.PERMISO = 1 " &
                               "INNER JOIN PERMISOS_APLICACIONES_ITEMS PAI WITH(NOLOCK) " &
                               "ON PAI.Aplicacion = AIG.APLICACION AND PAI.ITEM = CASE WHEN @OPCION = '*' THEN PAI.ITEM ELSE @OPCION END " &
                               "AND CASE WHEN TIPO = 'O' THEN ITEM ELSE TIPO END = @TIPO")
            ' MOG is joined on the user's group alone, so every MOG row of each group that passes
            ' the earlier joins appears. DISTINCT then collapses repeats that come from several
            ' groups or items.
            sbdData.AppendLine("INNER JOIN ITEMS_MENUSOPCION IMO WITH(NOLOCK) ON IMO.Menu_Opcion = PAI.ITEM " &
                               "INNER JOIN PERMISOS_MENUOPCION_GRUPO MOG WITH(NOLOCK) ON MOG.Grupo = gu.Grupo")
            sbdData.AppendLine(String.Format("WHERE GU.Usuario = '{0}'", SqlText(UserLogin)))
            ' This final SELECT is the result set that SqlHelper.ExecuteDatatable returns.
            sbdData.AppendLine("SELECT * FROM #PERMISOS")

            Return DataAccess.SqlHelper.ExecuteDatatable(sbdData.ToString, PassConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener permisos de menú de opciones: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Doubles single quotes so a value stays inside its SQL string literal, turning a'b into a''b.
    ''' CR and LF become spaces, so a value placed in a -- comment line cannot spill onto a new
    ''' line. Nothing is returned as Nothing, which String.Format renders as empty.
    ''' </summary>
    Private Shared Function SqlText(Value As String) As String

        If Value Is Nothing Then Return Nothing

        Return Value.Replace("'", "''").Replace(vbCr, " ").Replace(vbLf, " ")

    End Function

End Class
End Namespace
