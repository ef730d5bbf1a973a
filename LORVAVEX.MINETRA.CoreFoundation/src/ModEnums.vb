''' <summary>
''' The kinds of field that a book row's values are written as (Common.DataLayer.CLS_FieldValues).
''' </summary>
Public Module ModEnums

    ''' <summary>
    ''' Clave and Texto are stored as text, Numero as a number, SiNo as a bit, Fecha as a date.
    ''' </summary>
    Public Enum FieldType
        Clave
        Texto
        Numero
        SiNo
        Fecha
    End Enum

End Module
