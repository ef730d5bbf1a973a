' Describes one parameter of a procedure: its type, comparator, default value, help id, whether it
' is mandatory or read-only, and a father field. DataBaseFieldNames maps each of its 13 properties
' to a column. There is no constructor, so strings start as Nothing, integers at 0 and flags at
' False.
Imports System.ComponentModel
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_ProgramParametersInfo

        Public Property Id As Integer
        Public Property ProcedureId As Integer
        Public Property Type As String
        Public Property Name As String
        Public Property Description As String
        Public Property FieldType As String
        Public Property Comparator As String
        Public Property DefaultValue As String
        Public Property EnvironmentVariable As Integer
        Public Property IdHelp As Integer
        Public Property Mandatory As Boolean
        ''' <summary>
        ''' Named Read_Only because ReadOnly is a Visual Basic keyword, while its column is still
        ''' called ReadOnly.
        ''' </summary>
        Public Property Read_Only As Boolean
        Public Property FatherField As String

        Public Class DataBaseFieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
            Public Const FieldType As String = "FieldType"
            Public Const Comparator As String = "Comparator"
            Public Const DefaultValue As String = "DefaultValue"
            Public Const ProcedureId As String = "ProcedureId"
            Public Const Type As String = "Type"
            Public Const EnvironmentVariable As String = "EnvironmentVariable"
            Public Const IdHelp As String = "IdHelp"
            Public Const Mandatory As String = "Mandatory"
            Public Const Read_Only As String = "ReadOnly"
            Public Const FatherField As String = "FatherField"
        End Class


    End Class
End Namespace
