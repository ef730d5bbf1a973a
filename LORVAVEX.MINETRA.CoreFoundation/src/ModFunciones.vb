''' <summary>
''' Helpers of the template-field SQL, and the design-mode flag. A class rather than a module, so that
''' its sqlEscape does not stand in for EVRERA's Funciones.sqlEscape (quotes doubled, no quotes around)
''' where code calls it unqualified.
''' </summary>
Public NotInheritable Class ModFunciones

    ''' <summary>
    ''' True while the screens are being designed: the control layouts then read the default layout,
    ''' not the user's. Whoever hosts the screens in design sets it; it starts False.
    ''' </summary>
    Public Shared Property DesignMode As Boolean

    ''' <summary>
    ''' The text as a SQL string literal: quoted, its quotes doubled. Nothing gives ''.
    ''' </summary>
    Public Shared Function sqlEscape(ByVal Value As String) As String
        Return "'" & LORVAVEX.EVRERA.Funciones.sqlEscape(Value) & "'"
    End Function

End Class
