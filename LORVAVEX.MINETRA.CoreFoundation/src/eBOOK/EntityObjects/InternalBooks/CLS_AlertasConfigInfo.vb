' Plain record for an alert configuration (process id, active state, instructions, value and
' title), plus nested constants naming the field each property is stored under.
Namespace eBook.EntityObjects.InternalBooks

    Public Class CLS_AlertasConfigInfo

        Public Property Id As Integer

        Public Property IdProceso As Integer

        ''' <summary>
        ''' Typed Integer rather than Boolean, so the active state is held as a number.
        ''' </summary>
        Public Property Activo As Integer

        Public Property Instrucciones As String

        Public Property Valor As String

        Public Property Titulo As String


        Public Class DataBaseFieldNames
            ''' <summary>
            ''' Id is stored as Num_Doc, not under its own name.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const Titulo As String = "Titulo"
            Public Const Valor As String = "Valor"
            Public Const Instrucciones As String = "Instrucciones"
            Public Const Activo As String = "Activo"
            Public Const IdProceso As String = "IdProceso"
        End Class


    End Class

End Namespace
