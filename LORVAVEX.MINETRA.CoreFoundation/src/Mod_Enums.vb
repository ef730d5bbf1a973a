''' <summary>
''' The sections of a book: its header (Encabezado) and its detail lines (Detalle).
''' </summary>
Public Module Mod_Enums

    Public Enum eSectionType
        Encabezado
        Detalle
    End Enum

End Module
