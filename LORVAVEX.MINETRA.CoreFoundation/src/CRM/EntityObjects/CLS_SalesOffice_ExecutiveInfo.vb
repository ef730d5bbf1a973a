' Link record pairing one sales office with one executive through their integer ids, with its own
' Id stored under the num_doc column.
Namespace CRM.EntityObjects

    Public Class CLS_SalesOffice_ExecutiveInfo

        Public Class FieldName
            Public Const Id = "num_doc"
            Public Const SalesOfficeId = "SalesOfficeId"
            Public Const ExecutiveId = "ExecutiveId"
        End Class

        Public Property Id As Integer
        Public Property SalesOfficeId As Integer
        Public Property ExecutiveId As Integer
    End Class
End Namespace
