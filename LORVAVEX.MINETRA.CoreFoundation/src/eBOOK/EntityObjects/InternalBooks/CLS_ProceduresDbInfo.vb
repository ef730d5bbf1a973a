' Describes a database procedure entry: chiefly the stored procedure to run, whether it runs
' interactively and the confirmation message. DataBaseFieldNames maps each property to its column.
Imports System.ComponentModel
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_ProceduresDbInfo
        Public Property Id As Integer
        Public Property Code As String
        Public Property Name As String
        Public Property Description As String
        Public Property StoredProcedure As String
        Public Property InteractiveMode As Boolean
        Public Property ConfirmationMenssage As String

        Public Class DataBaseFieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Code As String = "Code"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
            Public Const StoredProcedure As String = "StoredProcedure"
            Public Const InteractiveMode As String = "InteractiveMode"
            ''' <summary>
            ''' The property this column feeds is spelled ConfirmationMenssage.
            ''' </summary>
            Public Const ConfirmationMessage As String = "ConfirmationMessage"
        End Class
    End Class
End Namespace
