' Describes one eLayout format: name, description, file extension, separation type, separator,
' line ending and decimal separator. FieldNames gives the field string for each property, Id as
' NUM_DOC.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_eLayoutConfig_Info
    Public Property Id As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property FileExtention As String
    ''' <summary>
    ''' Typed as Int32 rather than SeparationTypes, so values other than 0 and 1 are not blocked by
    ''' the type.
    ''' </summary>
    Public Property SeparationType As Int32
    ''' <summary>
    ''' The values SeparationType is meant to hold: 0 for Separador, 1 for Longitud.
    ''' </summary>
    Public Enum SeparationTypes
        Separador = 0
        Longitud = 1
    End Enum
    Public Property Separator As String
    Public Property EndLine As String
    Public Property DecimalSeparator As String
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const FileExtention As String = "FileExtention"
        Public Const SeparationType As String = "SeparationType"
        Public Const Separator As String = "Separator"
        Public Const EndLine As String = "EndLine"
        Public Const DecimalSeparator As String = "DecimalSeparator"
    End Class
End Class
End Namespace
