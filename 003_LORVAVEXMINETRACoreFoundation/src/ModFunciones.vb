''' <summary>
''' Helpers of the template-field SQL. A class rather than a module, so that its sqlEscape does not
''' stand in for EVRERA's Funciones.sqlEscape (quotes doubled, no quotes around) where code calls it
''' unqualified.
''' </summary>
Friend NotInheritable Class ModFunciones

    ''' <summary>
    ''' The text as a SQL string literal: quoted, its quotes doubled. Nothing gives ''.
    ''' </summary>
    Public Shared Function sqlEscape(ByVal Value As String) As String
        Return "'" & LORVAVEX.EVRERA.Funciones.sqlEscape(Value) & "'"
    End Function

End Class
