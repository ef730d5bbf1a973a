Namespace eBOOK.DataLayer
''' <summary>
''' The setting of one column of a virtual book (FILEVIRTUALCONF): its name in the book (Nom_Col) and in
''' the source (Org_Col), its type (Tip_Col), whether it is imported (Inc_Col) or a key (Key_Col), and the
''' last file and date it was imported from.
''' </summary>
Public Class CLS_FileVirtualConf
    Public Property Id As Integer
    Public Property Cve_Bloq As Integer
    Public Property Des_Bloq As String = String.Empty
    Public Property Hoja_Trabajo As String = String.Empty
    Public Property Id_Doc As Integer
    Public Property Inc_Col As String = String.Empty
    Public Property Key_Col As String = String.Empty
    Public Property Nom_Col As String = String.Empty
    Public Property Org_Col As String = String.Empty
    Public Property Tip_Col As String = String.Empty
    Public Property Ult_Archivo As String = String.Empty
    Public Property Ult_Import As Date
End Class
End Namespace
