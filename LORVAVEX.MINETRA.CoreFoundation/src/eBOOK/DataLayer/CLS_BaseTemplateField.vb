Namespace eBOOK.DataLayer
''' <summary>
''' What every stored template field has, whatever its type: the template (Cve_Doc), its name, its
''' section (Tipo_Sec, "E" header, "D" detail), default value, uniqueness flag and display options.
''' Base of the text storage (CLS_DOC_GRL01) and of the number storage (CLS_Doc_Num03).
''' </summary>
Public MustInherit Class CLS_BaseTemplateField

#Region "Atributos"
    Protected m_Cve_Doc As Integer
    Protected m_Nombre As String = String.Empty
    Protected m_Tipo_Sec As Char
    Protected m_DefValue As Object = String.Empty
    Protected m_Unico As Char
    Protected m_DisplayFormat As String = String.Empty
    Protected m_EnvironmentVariable As Integer
#End Region

#Region "Propiedades"
    Public Property Cve_Doc As Integer
        Get
            Return m_Cve_Doc
        End Get
        Set(value As Integer)
            m_Cve_Doc = value
        End Set
    End Property

    Public Property Nombre As String
        Get
            Return m_Nombre
        End Get
        Set(value As String)
            m_Nombre = value
        End Set
    End Property

    Public Property Tipo_Sec As Char
        Get
            Return m_Tipo_Sec
        End Get
        Set(value As Char)
            m_Tipo_Sec = value
        End Set
    End Property

    Public Property DefValue As Object
        Get
            Return m_DefValue
        End Get
        Set(value As Object)
            m_DefValue = value
        End Set
    End Property

    Public Property Unico As Char
        Get
            Return m_Unico
        End Get
        Set(value As Char)
            m_Unico = value
        End Set
    End Property

    Public Property DisplayFormat As String
        Get
            Return m_DisplayFormat
        End Get
        Set(value As String)
            m_DisplayFormat = value
        End Set
    End Property

    Public Property EnvironmentVariable As Integer
        Get
            Return m_EnvironmentVariable
        End Get
        Set(value As Integer)
            m_EnvironmentVariable = value
        End Set
    End Property

    Public Property FunctionInParameters As String = String.Empty
    Public Property FunctionOutParameters As String = String.Empty
#End Region

End Class
End Namespace
