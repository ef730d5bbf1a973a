Namespace eBook.EntityObjects
''' <summary>File attachment info.</summary>
Public Class CLS_FileFieldAttachInfo

    '****************************************************************************************************
    '{=======================================  DECLARACIONES  =======================================
#Region "Miembros de clase"

    ''' <summary>Identificador del objeto.</summary>
    ''' <remarks></remarks>
    Protected m_Id As Integer

    ''' <summary>Nombre del archivo.</summary>
    ''' <remarks></remarks>
    Protected m_FileName As String = String.Empty

    ''' <summary>Tamaño del archivo.</summary>
    ''' <remarks></remarks>
    Protected m_FileSize As Double

    ''' <summary>Información del archivo a guardar en la base de datos.</summary>
    ''' <remarks></remarks>
    Protected m_FileData() As Byte

    ''' <summary>Fecha en que se adjuntó el archivo.</summary>
    ''' <remarks></remarks>
    Protected m_UploadDate As Date

    ''' <summary>Tipo de archivo.</summary>
    ''' <remarks></remarks>
    Protected m_ContentType As String = String.Empty

    ''' <summary>Id del Libro</summary>
    ''' <remarks></remarks>
    Protected m_BookId As Integer

    ''' <summary>Tipo de sección</summary>
    ''' <remarks></remarks>
    Protected m_SectionType As String = String.Empty

    ''' <summary>Id del Libro ó de la Acta según el tipo de sección</summary>
    ''' <remarks></remarks>
    Protected m_RowId As Integer

    ''' <summary>Iniciales del Usuario</summary>
    ''' <remarks></remarks>
    Protected m_UserInitials As String = String.Empty

    ''' <summary>Nombre del campo</summary>
    ''' <remarks></remarks>
    Protected m_FieldName As String = String.Empty
#End Region


#Region "Propiedades de Clase"

    ''' <summary>Identificador del objeto.</summary>
    ''' <remarks></remarks>
    Public Property Id() As Integer
        Get
            ' All backing fields are Protected, so a derived class can change them without going
            ' through these properties.
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property


    ''' <summary>Nombre del archivo.</summary>
    ''' <remarks></remarks>
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property


    ''' <summary>Tamaño del archivo.</summary>
    ''' <remarks></remarks>
    Public Property FileSize() As Double
        Get
            ' The size is a Double here and an Integer in CLS_FileAttachInfo. Converting it to an
            ' Integer rounds it and overflows above 2,147,483,647. Nothing links this value to the
            ' FileData length.
            Return m_FileSize
        End Get
        Set(ByVal Value As Double)
            m_FileSize = Value
        End Set
    End Property


    ''' <summary>Información del archivo a guardar en la base de datos.</summary>
    ''' <remarks></remarks>
    Public Property FileData() As Byte()
        Get
            ' This returns the stored array, not a copy. It is Nothing until set.
            Return m_FileData
        End Get
        Set(ByVal Value As Byte())
            ' This keeps the caller's array reference, so later edits to that array change this
            ' object too.
            m_FileData = Value
        End Set
    End Property


    ''' <summary>Fecha en que se adjuntó el archivo.</summary>
    ''' <remarks></remarks>
    Public Property UploadDate() As Date
        Get
            ' m_UploadDate has no initializer, so a new object reads Date.MinValue, 1 January of
            ' year 1. AttachDate in CLS_FileAttachInfo starts at today instead.
            Return m_UploadDate
        End Get
        Set(ByVal Value As Date)
            m_UploadDate = Value
        End Set
    End Property


    ''' <summary>Tipo de archivo.</summary>
    ''' <remarks></remarks>
    Public Property ContentType() As String
        Get
            Return m_ContentType
        End Get
        Set(ByVal Value As String)
            m_ContentType = Value
        End Set
    End Property

    ''' <summary>Id del Libro</summary>
    ''' <remarks></remarks>
    Public Property BookId() As Integer
        Get
            Return m_BookId
        End Get
        Set(ByVal Value As Integer)
            m_BookId = Value
        End Set
    End Property


    ''' <summary>Tipo de sección</summary>
    ''' <remarks></remarks>
    Public Property SectionType() As String
        Get
            ' This starts empty. While it is empty, this class gives RowId no defined meaning.
            Return m_SectionType
        End Get
        Set(ByVal Value As String)
            m_SectionType = Value
        End Set
    End Property

    ''' <summary>Id del Libro ó de la Acta según el tipo de sección</summary>
    ''' <remarks></remarks>
    Public Property RowId() As Integer
        Get
            ' Read SectionType before using this id, because the same number can name a book or an
            ' entry.
            Return m_RowId
        End Get
        Set(ByVal Value As Integer)
            m_RowId = Value
        End Set
    End Property

    ''' <summary>Iniciales del Usuario</summary>
    ''' <remarks></remarks>
    Public Property UserInitials() As String
        Get
            Return m_UserInitials
        End Get
        Set(ByVal Value As String)
            m_UserInitials = Value
        End Set
    End Property

    ''' <summary>Nombre del campo</summary>
    ''' <remarks></remarks>
    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal Value As String)
            m_FieldName = Value
        End Set
    End Property
#End Region

End Class
End Namespace
