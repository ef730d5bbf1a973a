Imports System.Globalization

Namespace eBOOK.DataLayer
''' <summary>
''' Row storage shared by the template-field tables (DOC_GRL01, DOC_CVE02) and the help dictionary:
''' each listed property of an object goes to the column of the same position (the property's own
''' name when no columns are given), as parameters (CLS_BaseDataObject.InsertRow and UpdateRow),
''' or as literals in the scripts that CLS_Template.VerifyTemplateFields runs.
''' </summary>
Friend NotInheritable Class CLS_FieldRows

    ''' <summary>
    ''' A property's value as a parameter: Nothing and an empty Char go as NULL, a Char as text, an
    ''' enumeration as its number.
    ''' </summary>
    Friend Shared Function ToDb(ByVal Value As Object) As Object
        If Value Is Nothing OrElse (TypeOf Value Is Char AndAlso CChar(Value) = ChrW(0)) Then Return DBNull.Value
        If TypeOf Value Is Char Then Return CStr(Value)
        If TypeOf Value Is [Enum] Then Return CInt(Value)
        Return Value
    End Function

    Private Shared Function Value(ByVal Item As Object, ByVal PropertyName As String) As Object
        Return ToDb(CallByName(Item, PropertyName, CallType.Get))
    End Function

    Private Shared Function Names(ByVal Count As Integer) As String()
        Return Enumerable.Range(0, Count).Select(Function(i) "@p" & i).ToArray()
    End Function

    Private Shared Function Values(ByVal Item As Object, ByVal Properties As String()) As Object()
        Return Properties.Select(Function(p) Value(Item, p)).ToArray()
    End Function

    ''' <summary>
    ''' Inserts the object's row and returns its identity.
    ''' </summary>
    Friend Shared Function Insert(ByVal Db As CLS_BaseDataObject, ByVal Table As String, ByVal Item As Object, ByVal Properties As String(), ByVal Columns As String()) As Integer
        Return Db.InsertRow(Table, Columns, Values(Item, Properties))
    End Function

    ''' <summary>
    ''' Sets every column of the row whose IdColumn is Id; returns the rows updated.
    ''' </summary>
    Friend Shared Function Update(ByVal Db As CLS_BaseDataObject, ByVal Table As String, ByVal IdColumn As String, ByVal Id As Integer, ByVal Item As Object, ByVal Properties As String(), ByVal Columns As String()) As Integer
        Return Db.UpdateRow(Table, IdColumn, Id, Columns, Values(Item, Properties))
    End Function

    ''' <summary>
    ''' Query by example: the rows whose columns equal every property of Item that differs from the
    ''' same property of Blank (a new object); all rows when none differs. With a Transaction the
    ''' query runs on it.
    ''' </summary>
    Friend Shared Function Find(ByVal Db As CLS_BaseDataObject, ByVal Table As String, ByVal Item As Object, ByVal Blank As Object, ByVal Properties As String(), ByVal Columns As String(),
                                Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As DataTable
        Dim Filters As New List(Of String), Values As New List(Of Object)
        For i As Integer = 0 To Properties.Length - 1
            If Not Object.Equals(Value(Item, Properties(i)), Value(Blank, Properties(i))) Then
                Filters.Add(String.Format("[{0}] = @p{1}", Columns(i), Filters.Count))
                Values.Add(Value(Item, Properties(i)))
            End If
        Next
        Dim Sql As String = "SELECT * FROM " & Table & If(Filters.Count > 0, " WHERE " & String.Join(" AND ", Filters), String.Empty)
        If Transaction IsNot Nothing Then Return Transaction.ExecuteDatatable(Sql, Names(Filters.Count), Values.ToArray())
        Return Db.ExecuteDatatable(Sql, Names(Filters.Count), Values.ToArray())
    End Function

    ''' <summary>
    ''' Find's rows (Blank a new T), each loaded into a new T.
    ''' </summary>
    Friend Shared Function FindAll(Of T As New)(ByVal Db As CLS_BaseDataObject, ByVal Table As String, ByVal Item As T, ByVal Properties As String(), ByVal Columns As String(),
                                                Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As List(Of T)
        Return Find(Db, Table, Item, New T, Properties, Columns, Transaction).Rows.Cast(Of DataRow).Select(Function(Row)
                                                                                                         Dim Found As New T
                                                                                                         Load(Found, Row, Properties, Columns)
                                                                                                         Return Found
                                                                                                     End Function).ToList()
    End Function

    ''' <summary>
    ''' Copies the row's values into the object's properties; NULL columns leave the property as it is.
    ''' </summary>
    Friend Shared Sub Load(ByVal Item As Object, ByVal Row As DataRow, ByVal Properties As String(), ByVal Columns As String())
        For i As Integer = 0 To Properties.Length - 1
            If Not IsDBNull(Row(Columns(i))) Then CallByName(Item, Properties(i), CallType.Let, Row(Columns(i)))
        Next
    End Sub

    ''' <summary>
    ''' A value as a T-SQL literal.
    ''' </summary>
    Friend Shared Function Literal(ByVal Value As Object) As String
        Value = ToDb(Value)
        If IsDBNull(Value) Then Return "NULL"
        If TypeOf Value Is String Then Return "N'" & LORVAVEX.EVRERA.Funciones.sqlEscape(CStr(Value)) & "'"
        If TypeOf Value Is Boolean Then Return If(CBool(Value), "1", "0")
        Return Convert.ToString(Value, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A script that inserts the object's row unless a row matches Key (a WHERE condition).
    ''' </summary>
    Friend Shared Function InsertScript(ByVal Table As String, ByVal Item As Object, ByVal Properties As String(), ByVal Key As String) As String
        Return String.Format("INSERT INTO {0} ([{1}]) SELECT {2} WHERE NOT EXISTS (SELECT 1 FROM {0} WHERE {3});", Table, String.Join("], [", Properties),
                             String.Join(", ", Properties.Select(Function(p) Literal(CallByName(Item, p, CallType.Get)))), Key)
    End Function

    ''' <summary>
    ''' A script that sets every column of the rows that match Key (a WHERE condition).
    ''' </summary>
    Friend Shared Function UpdateScript(ByVal Table As String, ByVal Item As Object, ByVal Properties As String(), ByVal Key As String) As String
        Return String.Format("UPDATE {0} SET {1} WHERE {2};", Table, String.Join(", ", Properties.Select(Function(p) String.Format("[{0}] = {1}", p, Literal(CallByName(Item, p, CallType.Get))))), Key)
    End Function

End Class
End Namespace
