' Plain record for an active-user entry (user, start date, section and capture id), plus nested
' constants naming the field each property is stored under.
Namespace eBook.EntityObjects.InternalBooks

    Public Class CLS_ActiveUsersEntity

        Public Property Id As Integer

        Public Property UsuarioActivo As String

        Public Property FechaDeInicio As Date

        Public Property Seccion As String

        ''' <summary>
        ''' Typed Double rather than Integer.
        ''' </summary>
        Public Property IdCaptura As Double


        Public Class DataBaseFieldNames
            ''' <summary>
            ''' Id is stored as NUM_DOC, not under its own name.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const UsuarioActivo As String = "UsuarioActivo"
            Public Const FechaDeInicio As String = "FechaDeInicio"
            Public Const Seccion As String = "Seccion"
            Public Const IdCaptura As String = "IdCaptura"

        End Class


    End Class

End Namespace
