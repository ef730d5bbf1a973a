Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' One stored setting, identified by program, section and variable name. It has separate slots
    ''' for key, text, number, date and file values. Nothing in this class keeps more than one slot
    ''' from being filled, and nothing ties the slots to VariableType or ValueType.
    ''' </summary>
    Public Class CLS_ProjectVariableInfo
        ''' <summary>
        ''' Id de la entidad 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Id() As Integer

        ''' <summary>
        ''' Nombre del programa
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ProgramName() As String = String.Empty

        ''' <summary>
        ''' Section name
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property SectionName() As String = String.Empty

        ''' <summary>
        ''' Nombre de la variable
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property VariableName() As String = String.Empty


        ''' <summary>
        ''' tipo de variable
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property VariableType() As String = String.Empty

        ''' <summary>
        ''' Tipo de valor asignado a variable
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ValueType() As String = String.Empty

        ''' <summary>
        ''' Valor de la clave para la variable clave
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ClaveValue() As String = String.Empty

        ''' <summary>
        ''' Valor de la texto
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property TextoValue() As String = String.Empty

        ''' <summary>
        ''' Valor de la numero
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property NumeroValue() As Double

        ''' <summary>
        ''' Valor de la fecha
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property FechaValue() As Date
            Get
                Return m_FechaValue
            End Get
            Set(ByVal Value As Date)
                m_FechaValue = Value
            End Set
        End Property
        ''' <summary>
        ''' Public field behind FechaValue. The property adds no logic, so reading or writing this
        ''' field directly is the same as going through the property. Until it is assigned it holds
        ''' Date.MinValue, so a caller cannot tell an unset date from one stored with that value.
        ''' </summary>
        Public m_FechaValue As Date

        ''' <summary>
        ''' Valor de archivo
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property FileValue() As String
            Get
                Return m_FileValue
            End Get
            Set(ByVal Value As String)
                m_FileValue = Value
            End Set
        End Property
        ''' <summary>
        ''' Public field behind FileValue. The other string members have an initializer, but this
        ''' one does not, so it is Nothing rather than String.Empty until assigned. Callers that
        ''' concatenate it or call its methods must allow for that.
        ''' </summary>
        Public m_FileValue As String


        ''' <summary>
        ''' Database column names for each property. The key maps to "Num_doc", not "Id". This
        ''' nested class is named DBFieldName, while the other records here use FieldName, so
        ''' mapping code cannot refer to the two kinds of record by the same nested name.
        ''' </summary>
        Public Class DBFieldName
            ''' <summary>
            ''' Nombre de la columna para la propiedad ID en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Id As String = "Num_doc"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ProgramName en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ProgramName As String = "ProgramName"

            ''' <summary>
            ''' Nombre de la columna para la propiedad SectionName en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const SectionName As String = "SectionName"

            ''' <summary>
            ''' Nombre de la columna para la propiedad VariableName en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const VariableName As String = "VariableName"

            ''' <summary>
            ''' Nombre de la columna para la propiedad VariableType en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const VariableType As String = "VariableType"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ValueType en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ValueType As String = "ValueType"

            ''' <summary>
            ''' Nombre de la columna para la propiedad ClaveValue en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const ClaveValue As String = "ClaveValue"

            ''' <summary>
            ''' Nombre de la columna para la propiedad TextoValue en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const TextoValue As String = "TextoValue"

            ''' <summary>
            ''' Nombre de la columna para la propiedad NumeroValue en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const NumeroValue As String = "NumeroValue"

            ''' <summary>
            ''' Nombre de la columna para la propiedad FechaValue en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const FechaValue As String = "FechaValue"

            ''' <summary>
            ''' Nombre de la columna para la propiedad FileValue en la BD
            ''' </summary>
            ''' <remarks></remarks>
            Public Const FileValue As String = "FileValue"

        End Class

    End Class
End Namespace
