' Holds the next client code and a front-replication flag, with Field_ constants naming each
' column; Id maps to num_doc.
Namespace CRM.EntityObjects
Public Class CLS_GeneralConfigInfo
    Public Const Field_Id As String = "num_doc"
    Public Property Id As Integer
    Public Const Field_AllowFrontReplication As String = "FrontReplication"
    Public Const Field_ClientNextCode As String = "ClientNextCode"
    Public Property ClientNextCode As String = String.Empty
    Public Property AllowFrontReplication As Boolean
End Class
End Namespace
