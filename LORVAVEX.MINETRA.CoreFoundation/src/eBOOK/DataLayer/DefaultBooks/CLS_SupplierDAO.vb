Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Namespace eBOOK.DataLayer.DefaultBooks
''' <summary>
''' Data access for the suppliers, the rows of the book eSupplier's header table, keyed by num_doc;
''' columns as CLS_ClientInfo.FieldName (the column ParentId holds EmpresaPadre).
''' </summary>
Public Class CLS_SupplierDAO
    Inherits CLS_BaseDataObject

    Public Const BookName As String = "eSupplier"

#Region "Variables"
    Private Shared ReadOnly Fields As Reflection.FieldInfo() = GetType(CLS_ClientInfo.FieldName).GetFields().Where(Function(f) f.Name <> "Id").ToArray()
    Private Shared ReadOnly Properties As String() = Fields.Select(Function(f) If(f.Name = "ParentId", "EmpresaPadre", f.Name)).ToArray()
    Private Shared ReadOnly Columns As String() = Fields.Select(Function(f) CStr(f.GetValue(Nothing))).ToArray()
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' When set, FindBy reads on this transaction.
    ''' </summary>
    Public Property Transaction As CLS_SqlCommandWithTransaction
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Nothing when there is no such supplier (an Id of 0 or an empty RFC names none).
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_SupplierInfo
        If Id = 0 Then Return Nothing
        Return FindBy(New CLS_SupplierInfo With {.Id = Id}).FirstOrDefault()
    End Function

    Public Function GetEntityObjectByRfc(ByVal Rfc As String) As CLS_SupplierInfo
        If String.IsNullOrEmpty(Rfc) Then Return Nothing
        Return FindBy(New CLS_SupplierInfo With {.RFC = Rfc}).FirstOrDefault()
    End Function

    Public Function GetEntityObjects() As List(Of CLS_SupplierInfo)
        Return FindBy(New CLS_SupplierInfo)
    End Function

    ''' <summary>
    ''' The suppliers whose columns equal every property that differs from a new supplier's.
    ''' </summary>
    Public Function FindBy(ByVal Supplier As CLS_SupplierInfo) As List(Of CLS_SupplierInfo)
        Dim AllProperties As String() = Properties.Concat({"Id"}).ToArray()
        Dim AllColumns As String() = Columns.Concat({CLS_ClientInfo.FieldName.Id}).ToArray()
        Return CLS_FieldRows.FindAll(Me, HeaderTable(), Supplier, AllProperties, AllColumns, Transaction)
    End Function

    ''' <summary>
    ''' Returns the new supplier's Id.
    ''' </summary>
    Public Function Insert(ByVal Supplier As CLS_SupplierInfo) As Integer
        Supplier.Id = CLS_FieldRows.Insert(Me, HeaderTable(), Supplier, Properties, Columns)
        Return Supplier.Id
    End Function

    ''' <summary>
    ''' Returns the rows updated.
    ''' </summary>
    Public Function Update(ByVal Supplier As CLS_SupplierInfo) As Integer
        Return CLS_FieldRows.Update(Me, HeaderTable(), CLS_ClientInfo.FieldName.Id, Supplier.Id, Supplier, Properties, Columns)
    End Function

    Public Function UpdateObservacion(ByVal Id As Integer, ByVal Observacion As String) As Integer
        Return UpdateRow(HeaderTable(), CLS_ClientInfo.FieldName.Id, Id, {CLS_ClientInfo.FieldName.Observaciones}, {If(Observacion, CObj(DBNull.Value))})
    End Function
#End Region

#Region "Privados"
    Private Function HeaderTable() As String
        Return "[" & GetRegisteredHeaderTable(BookName, Transaction, ConnectionString) & "]"
    End Function
#End Region

End Class
End Namespace
