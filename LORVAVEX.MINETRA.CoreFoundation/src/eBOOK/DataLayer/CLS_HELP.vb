Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
''' <summary>
''' The help dictionary (TAB_EST, columns named by CLS_TabEstInfo.FieldName): each help lists the
''' columns Field1..Field6 of its table TableName; a field's value is valid when Field1 holds it.
''' </summary>
Public Class CLS_HELP
    Inherits CLS_BaseDataObject

#Region "Variables"
    Private Const Table As String = "TAB_EST"
    Private Shared ReadOnly Properties As String() = GetType(CLS_TabEstInfo.FieldName).GetFields().Where(Function(f) f.Name <> "Id").Select(Function(f) f.Name).ToArray()
    Private Shared ReadOnly Columns As String() = Properties.Select(Function(p) CStr(GetType(CLS_TabEstInfo.FieldName).GetField(p).GetValue(Nothing))).ToArray()
#End Region

#Region "Métodos"
    ''' <summary>
    ''' The help of this Id; a help with Id 0 when it is not there.
    ''' </summary>
    Public Function GetHelp(ByVal Id As Integer) As CLS_TabEstInfo
        Return If(FindBy(New CLS_TabEstInfo With {.Id = Id}).FirstOrDefault(), New CLS_TabEstInfo)
    End Function

    ''' <summary>
    ''' True when the help's table holds Value in its first column (Field1).
    ''' </summary>
    Public Function ChkifExistsinHelp(ByVal Help As CLS_TabEstInfo, ByVal Value As String) As Boolean
        Return CInt(ExecuteScalar(String.Format("SELECT COUNT(*) FROM [{0}] WHERE [{1}] = @Value", Help.TableName, Help.Field1), {"@Value"}, {Value})) > 0
    End Function

    ''' <summary>
    ''' The helps whose values equal every property of Help that a new CLS_TabEstInfo does not have.
    ''' </summary>
    Public Function FindBy(ByVal Help As CLS_TabEstInfo) As List(Of CLS_TabEstInfo)
        Dim AllProperties As String() = Properties.Concat({"Id"}).ToArray()
        Dim AllColumns As String() = Columns.Concat({CLS_TabEstInfo.FieldName.Id}).ToArray()
        Return CLS_FieldRows.FindAll(Me, Table, Help, AllProperties, AllColumns)
    End Function

    ''' <summary>
    ''' Inserts a help with Id 0, else rewrites the help of its Id; returns the Id.
    ''' </summary>
    Public Function Save(ByVal Help As CLS_TabEstInfo) As Integer
        If Help.Id = 0 Then
            Help.Id = CLS_FieldRows.Insert(Me, Table, Help, Properties, Columns)
        Else
            CLS_FieldRows.Update(Me, Table, CLS_TabEstInfo.FieldName.Id, Help.Id, Help, Properties, Columns)
        End If
        Return Help.Id
    End Function
#End Region

End Class
End Namespace
