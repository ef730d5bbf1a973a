Namespace eBOOK.DataLayer
''' <summary>
''' A key column of a virtual book with the source it is read from (CONF_TRANSFVIRTUAL): a table of SQL
''' Server (server, database, schema, table, user and password) or, when UseFile is 1, a table of an MS
''' Access file (FileName, WorkSheet).
''' </summary>
Public Class CLS_Conf_TransfVirtual
    Public Property Id As Integer
    Public Property UCve_bloq As Integer
    Public Property UKeyCol As String = String.Empty
    Public Property UServidor As String = String.Empty
    Public Property UDatabase As String = String.Empty
    Public Property UTableSchema As String = String.Empty
    Public Property UTable As String = String.Empty
    Public Property UUsuario As String = String.Empty
    Public Property UPassword As String = String.Empty
    Public Property UStoredProcedure As String = String.Empty
    Public Property UseFile As Integer
    Public Property FileName As String = String.Empty
    Public Property WorkSheet As String = String.Empty
End Class
End Namespace
