Namespace eBook.EntityObjects
''' <summary>
''' <para> Clase objeto que representa un archivo adjunto. </para>
''' </summary>
''' <remarks></remarks>
Public Class CLS_FileAttachInfo

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    Private m_Id As Integer
    Private m_FileName As String = String.Empty
    ''' <summary>
    ''' This is Nothing until set. FileSize is kept separately and is not derived from this array,
    ''' so setting one leaves the other unchanged.
    ''' </summary>
    Private m_FileData() As Byte
    ''' <summary>
    ''' An Integer caps the recorded size at 2,147,483,647. CLS_FileFieldAttachInfo keeps its size
    ''' as a Double.
    ''' </summary>
    Private m_FileSize As Integer
    ''' <summary>
    ''' This is read once at construction. It holds the day the object was created, with the time at
    ''' midnight, not the moment a file is attached.
    ''' </summary>
    Private m_AttachDate As Date = Today
    Private m_ContentType As String = String.Empty
    Private m_ProgramSec As String = String.Empty
    Private m_IdSec As Integer

    ''' <summary>
    ''' <para> Identificador del objeto. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' <para> Nombre del archivo. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property

    ''' <summary>
    ''' <para> Información del archivo a guardar en la base de datos. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property FileData() As Byte()
        Get
            ' This returns the stored array itself, not a copy. Changing its bytes changes this
            ' object's data.
            Return m_FileData
        End Get
        Set(ByVal Value As Byte())
            ' This keeps the caller's array reference, so later changes to that array show up
            ' here.
            m_FileData = Value
        End Set
    End Property

    ''' <summary>
    ''' <para> Tamaño del archivo. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property FileSize() As Integer
        Get
            Return m_FileSize
        End Get
        Set(ByVal Value As Integer)
            m_FileSize = Value
        End Set
    End Property

    ''' <summary>
    ''' <para> Fecha en que se adjuntó el archivo. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property AttachDate() As Date
        Get
            Return m_AttachDate
        End Get
        Set(ByVal Value As Date)
            m_AttachDate = Value
        End Set
    End Property

    ''' <summary>
    ''' <para> Tipo de archivo. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property ContentType() As String
        Get
            Return m_ContentType
        End Get
        Set(ByVal Value As String)
            m_ContentType = Value
        End Set
    End Property

    ''' <summary>
    ''' <para> Programa para el cuál se creó el archivo adjunto. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property ProgramSec() As String
        Get
            Return m_ProgramSec
        End Get
        Set(ByVal Value As String)
            m_ProgramSec = Value
        End Set
    End Property

    ''' <summary>
    ''' <para> Identificador del programa o módulo para el cuál se creó el archivo adjunto. </para>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property IdSec() As Integer
        Get
            Return m_IdSec
        End Get
        Set(ByVal Value As Integer)
            m_IdSec = Value
        End Set
    End Property

#End Region

End Class
End Namespace
