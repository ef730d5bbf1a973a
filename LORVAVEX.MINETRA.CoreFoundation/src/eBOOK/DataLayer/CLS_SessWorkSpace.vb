' Maps one row of the eb_sess_workspace table to an object and back, using SQL text built by
' concatenation. The Id constructor reads a row, while GetInsertScript and GetUpdateScript build
' statements that Insert and Update run. Each of those statements is followed by a SELECT, so the
' scalar result is a row Id. Chain and SqlStatement are split over three 2000-character columns on
' write and joined on read, so at most 6000 characters of each survive. FindBy turns each property
' that differs from a new instance's default into an AND condition and loads every match through
' the Id constructor.
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.CoreFoundation.DTO
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess.SQL
Imports System.Text

Namespace eBOOK.DataLayer
Public Class CLS_SessWorkSpace
#Region "Propiedades"
    ''' <summary>
    ''' Zero is the default, and FindBy treats zero as no Id filter. Update targets the row with
    ''' this Id. Insert returns the new Id but does not store it here, so set it before calling
    ''' Update.
    ''' </summary>
    Public Property Id() As Integer
    Public Property WsReport_Id() As Integer
    Public Property User_Ini() As String = String.Empty
    Public Property Chain() As String = String.Empty
    Public Property SqlStatement() As String = String.Empty
    Public Property Actual_Prompts() As String = String.Empty
    Public Property Filter_Selection() As String = String.Empty
    Public Property Aditional_Info1() As String = String.Empty
    Public Property Aditional_Info2() As String = String.Empty
    Public Property Aditional_Info3() As String = String.Empty
#End Region

#Region "Constructores"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the row with this Id. If no row exists, the object keeps its default values and no
    ''' error is raised.
    ''' </summary>
    Public Sub New(ByVal Id As Integer)
        GetSessWorkSpace(Id)
    End Sub
#End Region

#Region "Metodos"
    Private Sub GetSessWorkSpace(ByVal WorkSpaceId As Integer)
        Try
            ' Only a Nothing table reaches the throw below. An empty table silently leaves every
            ' property at its default.
            Dim Tabla As DataTable = SQLDisconectedSchema.ExecuteDatatable($"SELECT * FROM eb_sess_workspace Where id = {WorkSpaceId}", CONFIG.SystemConnectionString)
            If Not Tabla Is Nothing Then
                If Tabla.Rows.Count > 0 Then
                    With Tabla.Rows(0)
                        ' Text columns go through ToString and Trim, so a NULL column ends as an
                        ' empty string. Only id and wsreport_id need DBNull checks, because they
                        ' are assigned to Integer properties.
                        Me.Actual_Prompts = .Item("actual_prompts").ToString.Trim
                        Me.Aditional_Info1 = .Item("adit_info1").ToString.Trim
                        Me.Aditional_Info2 = .Item("adit_info2").ToString.Trim
                        Me.Aditional_Info3 = .Item("adit_info3").ToString.Trim
                        ' Joins the three pieces written by the insert and update scripts. Only the
                        ' joined value is trimmed, so spaces at a 2000-character boundary are kept.
                        Me.Chain = (.Item("chain1").ToString & .Item("chain2").ToString & .Item("chain3").ToString).Trim
                        Me.Filter_Selection = .Item("filter_selection").ToString.Trim
                        If Not IsDBNull(.Item("id")) Then
                            Me.Id = .Item("id")
                        End If
                        ' Rejoins the three SQL pieces the same way Chain is rejoined above.
                        Me.SqlStatement = (.Item("sql1").ToString & .Item("sql2").ToString & .Item("sql3").ToString).Trim
                        Me.User_Ini = .Item("user_ini").ToString.Trim
                        If Not IsDBNull(.Item("wsreport_id")) Then
                            Me.WsReport_Id = .Item("wsreport_id")
                        End If
                    End With
                End If
            Else
                Throw New Exception("No pudo obtenerse el registro de opciones de barra")
            End If
        Catch ex As Exception
            ' Every failure, including the one thrown above, is written to the console and
            ' rethrown as a new Exception. Only the prefixed message is carried forward.
            Dim err As String = "SessWorkSpace()." + ex.Message
            Console.WriteLine(err)
            Throw New Exception(err)
        End Try
    End Sub

    Public Function GetInsertScript() As String
        Try
            Dim SQL As String
            ' Chain and SqlStatement are trimmed, then cut with Mid at starts 1, 2001 and 4001.
            ' Mid returns an empty string once the start passes the end. Example: a 4500-character
            ' Chain gives CHAIN1 characters 1–2000, CHAIN2 2001–4000 and CHAIN3 4001–4500.
            ' Anything past 6000 is dropped. The Id column is not listed, so the database supplies
            ' it.
            SQL = "INSERT INTO eb_sess_workspace(WSREPORT_ID, " & _
                 "USER_INI, CHAIN1, CHAIN2, CHAIN3, SQL1, SQL2, SQL3, " & _
                  "ACTUAL_PROMPTS, FILTER_SELECTION, ADIT_INFO1, " & _
                  "ADIT_INFO2, ADIT_INFO3 ) VALUES(" & _
                  Me.WsReport_Id & ",'" & _
                  Funciones.sqlEscape(Me.User_Ini.Trim) & "','" & _
                  Funciones.sqlEscape(Mid(Me.Chain.Trim, 1, 2000)) & "','" & _
                  Funciones.sqlEscape(Mid(Me.Chain.Trim, 2001, 2000)) & "','" & _
                  Funciones.sqlEscape(Mid(Me.Chain.Trim, 4001, 2000)) & "','" & _
                  Funciones.sqlEscape(Mid(Me.SqlStatement.Trim, 1, 2000)) & "','" & _
                  Funciones.sqlEscape(Mid(Me.SqlStatement.Trim, 2001, 2000)) & "','" & _
                  Funciones.sqlEscape(Mid(Me.SqlStatement.Trim, 4001, 2000)) & "','" & _
                  Funciones.sqlEscape(Me.Actual_Prompts.Trim) & "','" & _
                  Funciones.sqlEscape(Me.Filter_Selection.Trim) & "','" & _
                  Funciones.sqlEscape(Me.Aditional_Info1.Trim) & "','" & _
                  Funciones.sqlEscape(Me.Aditional_Info2.Trim) & "','" & _
                  Funciones.sqlEscape(Me.Aditional_Info3.Trim) & "')"
            Return SQL
        Catch ex As Exception
            Console.WriteLine("CLS_SessWorkSpace.GetInsertScript:" & ex.Message)
            Throw New Exception("CLS_SessWorkSpace.GetInsertScript:" & ex.Message)
        End Try
    End Function

    Public Function Insert() As Integer
        Try
            Dim Id As Integer
            ' SCOPE_IDENTITY returns the identity created by the INSERT in the same batch, and
            ' ExecuteScalar hands it back as the new Id. The Id property of this object is left
            ' unchanged.
            Id = SQLDisconectedSchema.ExecuteScalar(Me.GetInsertScript() & "; SELECT SCOPE_IDENTITY()", CONFIG.SystemConnectionString)
            Return Id
        Catch ex As Exception
            Dim err As String = "SessWorkSpace.Insert." + ex.Message
            Console.WriteLine(err)
            Throw New Exception(err)
        End Try
    End Function

    Public Function GetUpdateScript() As String
        Try
            Dim SQL As String
            ' Unlike the insert script, values are not trimmed before splitting. Leading spaces in
            ' Chain or SqlStatement therefore shift the 2000-character boundaries, and the
            ' extra-info and prompt columns are stored with their spaces.
            SQL = "UPDATE eb_sess_workspace SET WSREPORT_ID = " & Me.WsReport_Id & "," & _
                  " USER_INI = '" & Funciones.sqlEscape(Me.User_Ini) & "'," & _
                  " CHAIN1 = '" & Funciones.sqlEscape(Mid(Me.Chain, 1, 2000)) & "'," & _
                  " CHAIN2 = '" & Funciones.sqlEscape(Mid(Me.Chain, 2001, 2000)) & "'," & _
                  " CHAIN3 = '" & Funciones.sqlEscape(Mid(Me.Chain, 4001, 2000)) & "'," & _
                  " SQL1 = '" & Funciones.sqlEscape(Mid(Me.SqlStatement, 1, 2000)) & "'," & _
                  " SQL2 = '" & Funciones.sqlEscape(Mid(Me.SqlStatement, 2001, 2000)) & "'," & _
                  " SQL3 = '" & Funciones.sqlEscape(Mid(Me.SqlStatement, 4001, 2000)) & "'," & _
                  " ACTUAL_PROMPTS = '" & Funciones.sqlEscape(Me.Actual_Prompts) & "'," & _
                  " FILTER_SELECTION = '" & Funciones.sqlEscape(Me.Filter_Selection) & "'," & _
                  " ADIT_INFO1 = '" & Funciones.sqlEscape(Me.Aditional_Info1) & "'," & _
                  " ADIT_INFO2 = '" & Funciones.sqlEscape(Me.Aditional_Info2) & "'," & _
                  " ADIT_INFO3 = '" & Funciones.sqlEscape(Me.Aditional_Info3) & "' WHERE Id = " & Me.Id & " "
            Return SQL
        Catch ex As Exception
            Dim err As String = "CLS_SessWorkSpace.GetUpdateScript():" + ex.Message
            Console.WriteLine(err)
            Throw New Exception(err)
        End Try
    End Function

    Public Function Update() As Integer
        Try
            Dim Id As Integer
            ' The trailing SELECT yields this object's Id only when a row with that Id exists.
            Id = SQLDisconectedSchema.ExecuteScalar(Me.GetUpdateScript() & "; SELECT Id FROM eb_sess_workspace WHERE Id = " & Me.Id, CONFIG.SystemConnectionString)
            Return Id
        Catch ex As Exception
            Dim err As String = "SessWorkSpace.Update():" + ex.Message
            Console.WriteLine(err)
            Throw New Exception(err)
        End Try
    End Function

    ''' <summary>
    ''' Builds a WHERE clause from the fields of Session that differ from a fresh instance's
    ''' defaults, compared trimmed and case-insensitively. Chain and SqlStatement are never used.
    ''' Example: User_Ini "abc" with WsReport_Id 5 gives USER_INI = 'abc' AND WSREPORT_ID = 5.
    ''' Returns Nothing when no row matches, otherwise one object per non-null id.
    ''' </summary>
    Public Shared Function FindBy(ByVal Session As CLS_SessWorkSpace) As List(Of CLS_SessWorkSpace)
        Dim Result As List(Of CLS_SessWorkSpace) = Nothing
        Try
            If Session IsNot Nothing Then
                Dim SessionCompare As New CLS_SessWorkSpace
                Dim Sql As New StringBuilder
                With Session
                    If .Actual_Prompts.Trim.ToUpper <> SessionCompare.Actual_Prompts.Trim.ToUpper Then
                        ' AND is added only after a first condition exists, so the clause never
                        ' starts with it.
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        ' The test above trims and uppercases, but the SQL receives the untrimmed
                        ' original. The condition therefore compares the value as given, spaces
                        ' included.
                        Sql.AppendFormat(" ACTUAL_PROMPTS = '{0}'", Funciones.sqlEscape(.Actual_Prompts))
                    End If

                    If .Aditional_Info1.Trim.ToUpper <> SessionCompare.Aditional_Info1.Trim.ToUpper Then
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        Sql.AppendFormat(" ADIT_INFO1 = '{0}'", Funciones.sqlEscape(.Aditional_Info1))
                    End If

                    If .Aditional_Info2.Trim.ToUpper <> SessionCompare.Aditional_Info2.Trim.ToUpper Then
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        Sql.AppendFormat(" ADIT_INFO2 = '{0}'", Funciones.sqlEscape(.Aditional_Info2))
                    End If

                    If .Aditional_Info3.Trim.ToUpper <> SessionCompare.Aditional_Info3.Trim.ToUpper Then
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        Sql.AppendFormat(" ADIT_INFO3 = '{0}'", Funciones.sqlEscape(.Aditional_Info3))
                    End If

                    If .Filter_Selection.Trim.ToUpper <> SessionCompare.Filter_Selection.Trim.ToUpper Then
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        Sql.AppendFormat(" FILTER_SELECTION = '{0}'", Funciones.sqlEscape(.Filter_Selection))
                    End If

                    ' Numeric fields are compared directly against zero, so a real filter on Id 0
                    ' or WsReport_Id 0 cannot be expressed.
                    If .Id <> SessionCompare.Id Then
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        Sql.AppendFormat(" ID = {0}", .Id)
                    End If

                    If .User_Ini.Trim.ToUpper <> SessionCompare.User_Ini.Trim.ToUpper Then
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        Sql.AppendFormat(" USER_INI = '{0}'", Funciones.sqlEscape(.User_Ini))
                    End If

                    If .WsReport_Id <> SessionCompare.WsReport_Id Then
                        If Not Sql.ToString.Trim = String.Empty Then Sql.Append(" AND ")
                        Sql.AppendFormat(" WSREPORT_ID = {0}", .WsReport_Id)
                    End If
                End With

                Dim Tabla As DataTable = Nothing
                Tabla = SQLDisconectedSchema.ExecuteDatatable(String.Format("SELECT id FROM eb_sess_workspace WHERE {0}", Sql.ToString.Trim), CONFIG.SystemConnectionString)
                If Not Tabla Is Nothing Then
                    If Tabla.Rows.Count > 0 Then
                        Result = New List(Of CLS_SessWorkSpace)
                        For Each Row As DataRow In Tabla.Rows()
                            With Row
                                If Not IsDBNull(.Item("Id")) Then
                                    ' Each id is loaded again through the Id constructor, which
                                    ' costs one extra query per matching row.
                                    Result.Add(New CLS_SessWorkSpace(.Item("Id")))
                                End If
                            End With
                        Next
                        Return Result
                    End If
                End If
            Else
                ' A Nothing argument is reported through the same catch below, so the caller sees
                ' the prefixed message.
                Throw New Exception("Sesión de trabajo no especificada")
            End If
        Catch ex As Exception
            Dim err As String = "CLS_SessWorkSpace.FindBy: " + ex.Message
            Console.WriteLine(err)
            Throw New Exception(err)
        End Try
    End Function
#End Region

End Class
End Namespace
