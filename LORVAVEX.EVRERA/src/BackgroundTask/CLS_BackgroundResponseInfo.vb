' Carries a worker's status, messages and result values in one object, with a typed slot for each
' common value kind plus generic object fields.
Imports System.Collections.Generic
Imports System.Data

Namespace BackgroundTask
Public Class CLS_BackgroundResponseInfo

    'propiedades de respuesta
    Public Property IsProcessing As Boolean = False
    Public Property MssgGral As String = String.Empty
    Public Property MssgDet As String = String.Empty
    Public Property MssgError As String = String.Empty

    Public Property StrValue As String = String.Empty
    Public Property IntValue As Integer = 0
    Public Property DoubleValue As Double = 0
    Public Property DecimalValue As Decimal = 0
    Public Property BoolValue As Boolean = False

    ''' <summary>
    ''' Starts as an empty table rather than Nothing, unlike the list and object fields below, which
    ''' start as Nothing.
    ''' </summary>
    Public Property TableValue As DataTable = New DataTable

    ''' <summary>
    ''' StepSQL marks which SQL operation is under way; StepCustom has no default and so starts as
    ''' Nothing.
    ''' </summary>
    Public Property StepSQL As StepSQLType = StepSQLType.None
    Public Property StepCustom As String

    Public Property DictionaryPair As DictionaryEntry = Nothing
    Public Property DictionaryList As List(Of DictionaryEntry) = Nothing
    'propiedad generica
    Public Property Obj As Object = Nothing
    Public Property ObjList As List(Of Object) = Nothing

    Public Enum StepSQLType
        None = 0
        Selecting = 1
        Inserting = 2
        Updating = 3
        Deleting = 4
    End Enum

End Class

End Namespace
