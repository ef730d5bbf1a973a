' Reads and rewrites the Welravia_RibbonConfiguration table, a self-referencing tree in which each
' row points to its parent through ParentId and carries ItemType, Descripcion, Order and
' ProgramCode values. It also runs lookups against Welravia_OptionMenu and
' Welravia_PageConfiguration. Each method formats values into SQL text, passing text values
' through EscapeSql and a column name through QuoteIdentifier, then runs it through SqlHelper
' against the ConnectionString property, so that property must hold a usable value first.
' GetEntityObject turns rows into CLS_RibbonConfigurationInfo objects, the same type the insert
' and update methods take. The removal methods prune the tree by ItemType and by whether a row
' still has children.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports System.Data.SqlClient
Imports System.Text

Namespace Welravia.DataLayer

    Public Class CLS_RibbonConfiguration

        Private Da As SqlDataAdapter
        Private Cb As SqlCommandBuilder
        Private _ConnectionString As String

        ''' <summary>
        ''' ConnectionString stays Nothing when the global config or its Welravia connection string
        ''' is missing. Set the property before calling methods that use it.
        ''' </summary>
        Public Sub New()
            ' The Nothing check on CONFIG must come first; AndAlso keeps the property read from
            ' running when CONFIG is Nothing.
            If (Not [GLOBAL].CONFIG Is Nothing) AndAlso (Not String.IsNullOrEmpty([GLOBAL].CONFIG.WelraviaConnectionString)) Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub
#Region "Properties"
        ''' <summary>
        ''' Every query method passes this value straight to SqlHelper, and nothing here checks that
        ''' it is set.
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example
        ''' O'Brien becomes O''Brien. Nothing stays Nothing, which String.Format renders as an empty
        ''' string, so the SQL receives '' rather than NULL.
        ''' </summary>
        Private Shared Function EscapeSql(Value As Object) As String
            If Value Is Nothing Then
                Return Nothing
            End If
            Return Value.ToString().Replace("'", "''")
        End Function

        ''' <summary>
        ''' Wraps a column name in square brackets and doubles any inner closing bracket. A name
        ''' that already arrives bracketed is unwrapped first, so it is not wrapped twice. Example:
        ''' " [a]]b] " trims to "[a]]b]", unwraps to "a]b" and comes back as "[a]]b]"; "Col]x"
        ''' becomes "[Col]]x]"; Nothing becomes "[]".
        ''' </summary>
        Private Shared Function QuoteIdentifier(Name As Object) As String
            Dim Text As String = If(Name Is Nothing, String.Empty, Name.ToString().Trim())
            If Text.Length >= 2 AndAlso Text.StartsWith("[") AndAlso Text.EndsWith("]") Then
                Text = Text.Substring(1, Text.Length - 2).Replace("]]", "]")
            End If
            Return "[" & Text.Replace("]", "]]") & "]"
        End Function

        ''' <summary>
        ''' Returns every column of every row, with no filter or ordering.
        ''' </summary>
        Public Function GetSimpleTable() As DataTable
            Dim Sql As String = "Select * from Welravia_RibbonConfiguration"
            Return SqlHelper.ExecuteDatatable(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' This returns option menu rows that no Welravia_OptionHierarchy row references.
        ''' </summary>
        Public Function GetUnassignedOptionMenu() As DataTable
            Dim Sql As New StringBuilder("Select *
From   Welravia_OptionMenu OM")
            Sql.AppendLine()
            Sql.AppendLine("Where Not Exists (Select 1
                  From   Welravia_OptionHierarchy Oh
                  Where  Oh.OptionMenuId = OM.Id)")
            Return SqlHelper.ExecuteDatatable(Sql.ToString, ConnectionString)
        End Function

        ''' <summary>
        ''' Sends four Count(1) statements in one batch and returns True only when the scalar call
        ''' yields a numeric value above zero. Nothing or a non-numeric result gives False.
        ''' </summary>
        Public Function PageAlreadyExists(PageName As String) As Boolean
            Dim Sql As New StringBuilder

            ' The format arguments fill {0}, {2} and {4} with column names and {5} with 0. For
            ' PageName "Ventas" the filter reads rc_.ItemType = 5, parent ItemType = 2,
            ' rc_.Descripcion = 'Ventas', rc_.ProgramCode <> 'Ventas' and rc_.Id > 0. The inner
            ' join to welravia_ItemType also drops parents whose ItemType has no row there.
            Sql.AppendLine(String.Format("select Count(1)
            from Welravia_RibbonConfiguration rc_ 
                inner join Welravia_RibbonConfiguration rcp_ on rc_.ParentId = rcp_.Id
                inner join welravia_ItemType it_ on it_.Id = rcp_.ItemType
             where rc_.{4} = 5 and rcp_.{4} = 2 and rc_.{0} = '{1}' and rc_.{2} <> '{3}' and rc_.Id > {5};", "Descripcion", EscapeSql(PageName), "ProgramCode", EscapeSql(PageName), "ItemType", 0))

            ' Counts ItemType 5 rows with the given Descripcion under any parent. The left join
            ' keeps rows even when their ItemType has no Welravia_ItemType row.
            Sql.AppendLine(String.Format("Select Count(1)
                    From   Welravia_RibbonConfiguration rc_
                        Left Join Welravia_ItemType it_ on it_.Id = rc_.ItemType
                    Where  rc_.{0} = '{1}' and rc_.{2} = 5 and rc_.Id > {3};", "Descripcion", EscapeSql(PageName), "ItemType", 0))

            Sql.AppendLine("select Count(1)
                from Welravia_PageConfiguration pc_ 
                    inner join Welravia_RibbonConfiguration rc_ on pc_.PageId = rc_.Id
                    where rc_.Descripcion = '{Nombre}'")

            Sql.AppendLine("select Count(1)
                from Welravia_PageConfiguration pc_ 
                    inner join Welravia_RibbonConfiguration rc_ on pc_.PageId = rc_.Id
                    where rc_.Descripcion = '{Nombre}'")
            Dim Value = SqlHelper.ExecuteScalar(Sql.ToString, ConnectionString)
            If Not Value Is Nothing Then
                If IsNumeric(Value) Then
                    Return CInt(Value) > 0
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' The inner join leaves out option rows whose ProgramaId has no matching
        ''' Welravia_WebModule_4520 row.
        ''' </summary>
        Public Function GetOptionMenu() As DataTable
            Dim Sql As New StringBuilder("Select *
From   Welravia_OptionMenu OM
    Inner Join Welravia_WebModule_4520 WM On WM.ProgramaId = OM.ProgramaId")
            Sql.AppendLine()
            Return SqlHelper.ExecuteDatatable(Sql.ToString, ConnectionString)
        End Function

        ''' <summary>
        ''' Overwrites ParentId, Descripcion, Order, ItemType, ProgramCode and MenuOptionId on the
        ''' row with the same Id. It returns the Id taken from the argument, not a value read from
        ''' the database, and returns 0 for Nothing.
        ''' </summary>
        Public Function UpdateChild(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Try
                If Not RibbonConfigurationInfo Is Nothing Then
                    With RibbonConfigurationInfo
                        Dim Sql As New StringBuilder("Update Welravia_RibbonConfiguration Set")
                        Sql.AppendLine()
                        Sql.AppendLine(String.Format("       [{0}] = {1},", "ParentId", .ParentId))
                        ' A Nothing Descripcion or ProgramCode is written as an empty string, not
                        ' NULL, because EscapeSql returns Nothing and String.Format renders it as
                        ' empty.
                        Sql.AppendLine(String.Format("       [{0}] = '{1}',", "Descripcion", EscapeSql(.Descripcion)))
                        Sql.AppendLine(String.Format("       [{0}] = {1},", "Order", .Order))
                        Sql.AppendLine(String.Format("       [{0}] = {1},", "ItemType", .ItemType))
                        Sql.AppendLine(String.Format("       [{0}] = '{1}',", "ProgramCode", EscapeSql(.ProgramCode)))
                        Sql.AppendLine(String.Format("       [{0}] = {1}", "MenuOptionId", .MenuOptionId))
                        Sql.AppendLine(String.Format("Where  [{0}] = {1}", "Id", .Id))
                        SqlHelper.ExecuteScalar(Sql.ToString, ConnectionString)
                        Return RibbonConfigurationInfo.Id
                    End With
                Else
                    Return 0
                End If
            Catch ex As Exception
                ' Any failure is rethrown as a new Exception whose message is this prefix followed
                ' by the original message.
                Throw New Exception(String.Format("Error al actualizar el Ribbon Configuration - {0}", ex.Message))
            End Try
        End Function

        Public Function InsertChild(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Dim Result As Integer = 0
            If Not RibbonConfigurationInfo Is Nothing Then
                With RibbonConfigurationInfo
                    Dim Sql As String = "Insert Into Welravia_RibbonConfiguration(ParentId, Descripcion, " &
                                                                     "MenuOptionId, [Order], ItemType, ProgramCode) " &
                                        String.Format("values ('{0}', '{1}', {2}, {3}, {4}, '{5}');select @@identity;", .ParentId, EscapeSql(.Descripcion), .MenuOptionId, .Order, .ItemType, EscapeSql(.ProgramCode))
                    Result = SqlHelper.ExecuteScalar(Sql, ConnectionString)
                End With
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Same as UpdateChild except that MenuOptionId is not in the SET list, so that column
        ''' keeps whatever value the row already has.
        ''' </summary>
        Public Function UpdateParent(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Try
                If Not RibbonConfigurationInfo Is Nothing Then
                    With RibbonConfigurationInfo
                        Dim Sql As New StringBuilder("Update Welravia_RibbonConfiguration Set")
                        Sql.AppendLine()
                        Sql.AppendLine(String.Format("       [{0}] = {1},", "ParentId", .ParentId))
                        Sql.AppendLine(String.Format("       [{0}] = '{1}',", "Descripcion", EscapeSql(.Descripcion)))
                        Sql.AppendLine(String.Format("       [{0}] = {1},", "Order", .Order))
                        Sql.AppendLine(String.Format("       [{0}] = {1},", "ItemType", .ItemType))
                        Sql.AppendLine(String.Format("       [{0}] = '{1}'", "ProgramCode", EscapeSql(.ProgramCode)))
                        Sql.AppendLine(String.Format("Where  [{0}] = {1}", "Id", .Id))
                        SqlHelper.ExecuteScalar(Sql.ToString, ConnectionString)
                        Return RibbonConfigurationInfo.Id
                    End With
                Else
                    Return 0
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al actualizar el Ribbon Configuration - {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Same as InsertChild but without MenuOptionId, so the new row gets that column's default.
        ''' </summary>
        Public Function InsertParent(RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Dim Result As Integer = 0
            If Not RibbonConfigurationInfo Is Nothing Then
                With RibbonConfigurationInfo
                    Dim Sql As String = "Insert Into Welravia_RibbonConfiguration(ParentId, Descripcion, " &
                                                                     "[Order], ItemType, ProgramCode) " &
                                        String.Format("values ('{0}', '{1}', {2}, {3}, '{4}');select @@identity;", .ParentId, EscapeSql(.Descripcion), .Order, .ItemType, EscapeSql(.ProgramCode))
                    Result = SqlHelper.ExecuteScalar(Sql, ConnectionString)
                End With
            End If
            Return Result
        End Function


        ''' <summary>
        ''' Overloads GetOptionMenu by taking two untyped arguments. The second argument fills the
        ''' ProgramCode filter and the first fills MenuItemDescription. It returns the Id from the
        ''' scalar call converted to Integer.
        ''' </summary>
        Public Function GetOptionMenu(Opcion, ProgramCode) As Integer
            Dim Sql As String = "Select Id
From   Welravia_OptionMenu
Where  ProgramCode = '{0}' and MenuItemDescription = '{1}'"
            Sql = String.Format(Sql, EscapeSql(ProgramCode), EscapeSql(Opcion))
            Return SqlHelper.ExecuteScalar(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' Blank or Nothing PageName returns Nothing without a query. Otherwise it returns a table
        ''' of ProgramCode values for ItemType 5 rows with that Descripcion that have no children,
        ''' ordered by ProgramCode.
        ''' </summary>
        Public Function GetPageConfiguration(PageName As String, Optional ProgramCode As String = Nothing)
            If String.IsNullOrWhiteSpace(PageName) Then
                Return Nothing
            End If
            Dim strPage As String = String.Empty
            If Not String.IsNullOrWhiteSpace(ProgramCode) Then
                ' With a ProgramCode, rows whose ProgramCode is NULL still match alongside exact
                ' matches. Without one, all ProgramCodes match.
                strPage = String.Format("  And (a.ProgramCode = '{0}' Or a.ProgramCode is Null)", EscapeSql(ProgramCode))
            End If

            Dim Sql As String = String.Empty
            ' The runs of spaces stand in for line breaks, keeping the clauses apart once the
            ' pieces are joined.
            Sql &= String.Format("Select a.ProgramCode{0}", "                ")
            Sql &= String.Format("From   Welravia_RibbonConfiguration as a{2}Where  a.ItemType = 5 And a.Descripcion = '{0}'{1}{2}", EscapeSql(PageName), strPage, "                ")
            Sql &= String.Format("   And a.Id Not In (Select ParentId{0}", "                ")
            Sql &= String.Format("                   From   Welravia_RibbonConfiguration{0}", "                ")
            Sql &= String.Format("                   Where  ParentId = a.Id){0}Order By 1", "                ")
            Sql &= ";"
            Return SqlHelper.ExecuteDatatable(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' Looks up a row by all four fields. A row whose ParentId is NULL never matches, because
        ''' ParentId is compared with = to a number.
        ''' </summary>
        Public Function RibbonGetElementId(ProgramCode As String, ItemType As Integer, Description As String, ParentId As Integer)
            Dim Sql As String = "Select Id
From   Welravia_RibbonConfiguration
Where  ProgramCode = '{0}' and ItemType = {1} and
       Descripcion = '{2}' and ParentId = {3}"
            Sql = String.Format(Sql, EscapeSql(ProgramCode), ItemType, EscapeSql(Description), ParentId)
            Return SqlHelper.ExecuteScalar(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' The column is chosen at run time through QuoteIdentifier. Convert.ToInt64 rejects a
        ''' non-numeric Id before any SQL is built. Example: Id "42" and FieldName "Order" give
        ''' Select [Order] ... Where Id = 42.
        ''' </summary>
        Public Function RibbonGetFieldValue(Id, FieldName)
            Dim Sql As String = "Select {0}
From   Welravia_RibbonConfiguration
Where  Id = {1}"
            Sql = String.Format(Sql, QuoteIdentifier(FieldName), Convert.ToInt64(Id))
            Return SqlHelper.ExecuteScalar(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' Both arguments go through Convert.ToInt64, so only numbers reach the SQL text, and
        ''' non-numeric input throws before the query runs.
        ''' </summary>
        Public Function RibbonUpdateOrder(Id, Order)
            Dim Sql As String = "Update Welravia_RibbonConfiguration
Set    [Order] = {0}
Where  Id = {1}"
            Sql = String.Format(Sql, Convert.ToInt64(Order), Convert.ToInt64(Id))
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' Maps only the first returned row through GetEntityObject. An empty or Nothing table
        ''' gives Nothing, and errors are rethrown with a prefixed message.
        ''' </summary>
        Public Function RibbonGetElementById(Id As Integer) As CLS_RibbonConfigurationInfo
            Dim Sql As String = String.Format("Select *
From   Welravia_RibbonConfiguration
Where  Id = {0}", Id)
            Dim RibbonConfiguration As DataTable
            Try
                RibbonConfiguration = SqlHelper.ExecuteDatatable(Sql, ConnectionString)
                If Not RibbonConfiguration Is Nothing AndAlso RibbonConfiguration.Rows.Count > 0 Then
                    Return GetEntityObject(RibbonConfiguration.Rows(0))
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al obtener la pantalla - {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Copies the seven columns into a new info object, turning DBNull into 0 for numeric
        ''' fields and Nothing for Descripcion and ProgramCode. A row missing any of these columns
        ''' makes Row.Item throw, and the error is rethrown with the prefix below. A Nothing row
        ''' returns Nothing.
        ''' </summary>
        Public Function GetEntityObject(Row As DataRow) As CLS_RibbonConfigurationInfo
            Try
                If Not Row Is Nothing Then
                    Dim Item As New CLS_RibbonConfigurationInfo
                    With Item
                        .Id = IIf(Row.Item("Id") IsNot DBNull.Value, Row.Item("Id"), 0)
                        .Descripcion = IIf(Row.Item("Descripcion") IsNot DBNull.Value, Row.Item("Descripcion"), Nothing)
                        .ItemType = IIf(Row.Item("ItemType") IsNot DBNull.Value, Row.Item("ItemType"), 0)
                        .Order = IIf(Row.Item("Order") IsNot DBNull.Value, Row.Item("Order"), 0)
                        .MenuOptionId = IIf(Row.Item("MenuOptionId") IsNot DBNull.Value, Row.Item("MenuOptionId"), 0)
                        .ParentId = IIf(Row.Item("ParentId") IsNot DBNull.Value, Row.Item("ParentId"), 0)
                        .ProgramCode = IIf(Row.Item("ProgramCode") IsNot DBNull.Value, Row.Item("ProgramCode"), Nothing)
                    End With
                    Return Item
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al obtener el item - {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Deletes childless rows whose parent has ItemType 3 and whose grandparent is PageId. The
        ''' rows with ItemType 3 themselves are not deleted here. For PageId 10 it removes leaf rows
        ''' two levels below row 10, but only under ItemType 3 parents.
        ''' </summary>
        Public Sub RibbonRemoveEmptyGroups(PageId As Integer)
            Dim Sql As String = String.Empty
            Sql &= "Delete rc_
From   Welravia_RibbonConfiguration rc_
   Join Welravia_RibbonConfiguration rg_ On rg_.Id = rc_.ParentId and rg_.ItemType = 3
"
            Sql &= String.Format("Where  rg_.ParentId = {0}
", PageId)
            Sql &= "   And Not Exists (Select 1
               From   Welravia_RibbonConfiguration rco_
               Where  rco_.ParentId = rc_.Id)"
            ' This runs on the ConnectionString property, like the rest of the class.
            Dim Value As Integer = SqlHelper.ExecuteNonQuery(Sql, ConnectionString)
        End Sub

        ''' <summary>
        ''' Deletes ItemType 5 rows directly under GroupId whose non-NULL ProgramCode is not in
        ''' CurrentOptionsList. Rows with a NULL ProgramCode are always kept.
        ''' </summary>
        Public Sub RibbonRemoveMissingItems(GroupId As Integer, CurrentOptionsList As List(Of String))
            Dim strOptions As String = String.Empty

            If Not CurrentOptionsList Is Nothing Then
                If CurrentOptionsList.Count > 0 Then
                    ' Builds a quoted, comma-separated list; for example "A" and "B'C" give
                    ' 'A','B''C'.
                    For Each Opcion In CurrentOptionsList
                        If Not String.IsNullOrWhiteSpace(strOptions) Then
                            strOptions &= ","
                        End If
                        strOptions &= String.Format("'{0}'", EscapeSql(Opcion))
                    Next
                End If
            End If
            ' An empty or Nothing list would leave NOT IN () with nothing inside, which SQL Server
            ' rejects. A single literal is put in its place, so every ItemType 5 row under the
            ' group with a non-NULL ProgramCode is deleted unless its ProgramCode equals that
            ' literal.
            If String.IsNullOrWhiteSpace(strOptions) Then
                strOptions = "'SINOPCIONES'"
            End If

            Dim Sql As String = String.Format("Delete rc_
From   Welravia_RibbonConfiguration rc_
Where  rc_.ItemType = 5
   And rc_.ParentId = {0}{1}", GroupId, "                ")
            Sql &= String.Format("   And rc_.ProgramCode is Not Null{0}", "                ")
            Sql &= String.Format(" And rc_.ProgramCode Not In ({0}){1}", strOptions, "                ")
            Sql &= ";"

            SqlHelper.ExecuteNonQuery(Sql, ConnectionString)

        End Sub

        ''' <summary>
        ''' Fills only NULL ProgramCode values on ItemType 3 rows directly under PageId, because
        ''' ISNULL leaves existing values unchanged. A Nothing ProgramCode fills them with an empty
        ''' string.
        ''' </summary>
        Public Sub RibbonFixGroupProgramCode(PageId As Integer, ProgramCode As String)
            Dim Sql As String = "Update rcg_
Set    rcg_.ProgramCode = ISNULL(rcg_.ProgramCode, '{0}')
From   Welravia_RibbonConfiguration rcg_
Where  rcg_.ItemType = 3
   And rcg_.ParentId = {1}"
            Sql = String.Format(Sql, EscapeSql(ProgramCode), PageId)
            SqlHelper.ExecuteNonQuery(Sql, ConnectionString)
        End Sub

        ''' <summary>
        ''' Ids of zero or below return Nothing without a query. A DBNull column value also becomes
        ''' Nothing.
        ''' </summary>
        Public Function FindProgramCodeItem(ItemId As Integer) As String
            Try
                If ItemId > 0 Then
                    Dim Sql As String = String.Format("select rc_.ProgramCode
                      from Welravia_RibbonConfiguration rc_
                      where Id = {0}", ItemId)

                    Dim Value As Object = SqlHelper.ExecuteScalar(Sql, ConnectionString)
                    Return If(Value Is DBNull.Value, Nothing, CStr(Value))
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al obtener el Ribbon Configuration - {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Deletes rows by Id. The integers are joined into the IN list, for example 3,7,9, and the
        ''' SQL text is written to LogRibbon.txt before it runs. A Nothing or empty list does
        ''' nothing.
        ''' </summary>
        Public Sub RibbonRemoveItems(CurrentOptionsList As List(Of Integer))
            Try
                If Not CurrentOptionsList Is Nothing AndAlso CurrentOptionsList.Count > 0 Then
                    Dim _filter As String = String.Join(",", CurrentOptionsList.ToArray)
                    Dim Sql As String = String.Format("Delete rc_
From   Welravia_RibbonConfiguration rc_
Where  rc_.Id In ({0})", _filter)
                    Dim FileName As String = "LogRibbon.txt"
                    LORVAVEX.EVRERA.BusinessLayer.CLS_FileAccess.WriteTextFile(FileName, Sql)
                    SqlHelper.ExecuteNonQuery(Sql, ConnectionString)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al borrar Items del Ribbon Configuration - {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Like the overload above, but it only deletes rows that are direct children of Parent.
        ''' Long.Parse throws on non-numeric Parent text, and that error is rethrown with the
        ''' prefix.
        ''' </summary>
        Public Sub RibbonRemoveItems(Parent As String, CurrentOptionsList As List(Of Integer))
            Try
                If Not CurrentOptionsList Is Nothing AndAlso CurrentOptionsList.Count > 0 Then
                    Dim _filter As String = String.Join(",", CurrentOptionsList.ToArray)
                    Dim Sql As String = String.Format("Delete rc_
From   Welravia_RibbonConfiguration rc_
Where  rc_.ParentId = {0} And rc_.Id In ({1})", Long.Parse(Parent), _filter)
                    Dim FileName As String = "LogRibbon.txt"
                    LORVAVEX.EVRERA.BusinessLayer.CLS_FileAccess.WriteTextFile(FileName, Sql)
                    SqlHelper.ExecuteNonQuery(Sql, ConnectionString)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al borrar Items del Ribbon Configuration - {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Deletes childless ItemType 3 rows first, then childless ItemType 2 rows. Because of this
        ''' order, an ItemType 2 row whose only children were childless ItemType 3 rows loses them
        ''' in the first statement and is deleted in the second, within one call.
        ''' </summary>
        Public Sub RibbonRemoveEmtyPagesAndGroups()

            Try
                SqlHelper.ExecuteNonQuery("Delete rg_
From   Welravia_RibbonConfiguration rg_
Where  rg_.ItemType = 3
   And Not Exists (Select 1
               From   Welravia_RibbonConfiguration rgo_
               Where  rgo_.ParentId = rg_.Id)", ConnectionString)
                ' The two deletes are separate calls, so if this one fails, the deletions made by
                ' the first remain.
                SqlHelper.ExecuteNonQuery("Delete rp_
From   Welravia_RibbonConfiguration rp_
Where  rp_.ItemType = 2
   And Not Exists (Select 1
               From   Welravia_RibbonConfiguration rgo_
               Where  rgo_.ParentId = rp_.Id)", ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("Error al borrar Grupos vacios Ribbon Configuration - {0}", ex.Message))

            End Try


        End Sub


    End Class
End Namespace
