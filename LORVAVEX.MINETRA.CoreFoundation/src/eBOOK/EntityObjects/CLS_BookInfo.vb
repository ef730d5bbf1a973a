Namespace eBook.EntityObjects
''' <summary>
''' Clase objeto que representa un Libro de Actas.
''' </summary>
''' <remarks></remarks>
Public Class CLS_BookInfo

    ''' <summary>
    ''' All defaults come from the field initializers below. Nothing else runs when an instance is
    ''' created.
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Properties"

    Private m_Id As Integer
    ''' <summary>
    ''' Most string fields start as String.Empty, so their getters return an empty string before any
    ''' set. DetailTableName, ModuleName, the projectId text and sobrenombre have no initializer and
    ''' return Nothing until set.
    ''' </summary>
    Private m_Name As String = String.Empty
    Private m_Description As String = String.Empty
    ''' <summary>
    ''' TemplateId, Position, TaskList1, TaskList2 and IdObjetoObligatorio start at 0. This class
    ''' cannot tell that default apart from a value of 0 that was set on purpose.
    ''' </summary>
    Private mi_TemplateId As Integer
    ''' <summary>
    ''' Today is read once per instance at construction. The date is the creation day and the time
    ''' is midnight.
    ''' </summary>
    Private m_CreateDate As Date = Today
    ''' <summary>
    ''' This starts equal to the creation date, not empty. An open book and a book closed today hold
    ''' the same value here until a caller sets it.
    ''' </summary>
    Private m_CloseDate As Date = Today
    ''' <summary>
    ''' Both folios start at 1. Nothing in this class keeps ActualFolio at or above InitialFolio,
    ''' and nothing here advances it.
    ''' </summary>
    Private m_InitialFolio As Integer = 1
    Private m_ActualFolio As Integer = 1
    ''' <summary>
    ''' A new book is Active. Active is also the enum's zero value, so an eStatus that was never
    ''' assigned also reads as Active.
    ''' </summary>
    Private m_Status As eStatus = eStatus.Active
    Private m_LastUser As String = String.Empty
    ''' <summary>
    ''' This holds the construction day only. Setting other properties does not refresh it or
    ''' LastUser.
    ''' </summary>
    Private m_LastModification As Date = Today
    Private m_Report1 As String = String.Empty
    Private m_Position As Integer
    ''' <summary>
    ''' The explicit False matches Boolean's default, so this flag and the three book flags below
    ''' start False either way.
    ''' </summary>
    Private mb_isMonthlyBook As Boolean = False
    Private m_Report2 As String = String.Empty
    Private m_OptionalProcess As String = String.Empty
    Private m_OptionalParameters As String = String.Empty
    Private m_MandatoryProcess As String = String.Empty
    Private m_MandatoryParameters As String = String.Empty
    Private m_IsVirtualBook As Boolean = False
    Private mb_IsWorkSpace As Boolean = False
    Private mb_IsInternalBook As Boolean = False
    Private mb_IsExcelBook As Boolean = False
    Private m_PartialName1 As String = String.Empty
    Private m_PartialName2 As String = String.Empty
    Private m_PartialName3 As String = String.Empty
    Private m_PartialName4 As String = String.Empty
    Private m_PartialName5 As String = String.Empty
    Private m_TaskList1 As Integer
    Private m_TaskList2 As Integer
    Private m_Folder As String = String.Empty
    Private m_HeaderTableName As String = String.Empty
    ''' <summary>
    ''' Code that handles this field like HeaderTableName must first check for Nothing.
    ''' </summary>
    Private m_DetailTableName As String
    Private m_IsForModule As Boolean
    Private m_ModuleName As String
    Private mi_IdObjetoObligatorio As Integer
    ''' <summary>
    ''' This is stored as String behind an Integer property. The setter turns the number into text
    ''' and the getter parses it back, which relies on implicit conversion being allowed.
    ''' </summary>
    Private ms_projectId As String
    Private m_sobrenombre As String
#End Region

    ''' <summary>
    ''' Id del objeto.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Nombre del objeto.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Descripción del objeto.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Identificador de la plantilla del libro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TemplateId() As Integer
        Get
            Return mi_TemplateId
        End Get
        Set(ByVal Value As Integer)
            mi_TemplateId = Value
        End Set
    End Property

    ''' <summary>
    ''' Fecha de creación del libro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CreateDate() As Date
        Get
            Return m_CreateDate
        End Get
        Set(ByVal Value As Date)
            m_CreateDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Fecha de cierre del libro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CloseDate() As Date
        Get
            Return m_CloseDate
        End Get
        Set(ByVal Value As Date)
            m_CloseDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Folio inicial.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InitialFolio() As Integer
        Get
            Return m_InitialFolio
        End Get
        Set(ByVal Value As Integer)
            m_InitialFolio = Value
        End Set
    End Property

    ''' <summary>
    ''' Folio actual.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ActualFolio() As Integer
        Get
            Return m_ActualFolio
        End Get
        Set(ByVal Value As Integer)
            m_ActualFolio = Value
        End Set
    End Property

    ''' <summary>
    ''' Estatus del libro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Status() As eStatus
        Get
            Return m_Status
        End Get
        Set(ByVal Value As eStatus)
            m_Status = Value
        End Set
    End Property

    ''' <summary>
    ''' Último usuario que modificó el libro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LastUser() As String
        Get
            Return m_LastUser
        End Get
        Set(ByVal Value As String)
            m_LastUser = Value
        End Set
    End Property

    ''' <summary>
    ''' Última modificación del libro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LastModification() As Date
        Get
            Return m_LastModification
        End Get
        Set(ByVal Value As Date)
            m_LastModification = Value
        End Set
    End Property

    ''' <summary>
    ''' Reporte 1.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Report1() As String
        Get
            Return m_Report1
        End Get
        Set(ByVal Value As String)
            m_Report1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Posición del libro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Position() As Integer
        Get
            Return m_Position
        End Get
        Set(ByVal Value As Integer)
            m_Position = Value
        End Set
    End Property

    Public Property isMonthlyBook() As Boolean
        Get
            Return mb_isMonthlyBook
        End Get
        Set(ByVal Value As Boolean)
            mb_isMonthlyBook = Value
        End Set
    End Property

    ''' <summary>
    ''' Reporte 2.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Report2() As String
        Get
            Return m_Report2
        End Get
        Set(ByVal Value As String)
            m_Report2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Proceso opcional.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OptionalProcess() As String
        Get
            Return m_OptionalProcess
        End Get
        Set(ByVal Value As String)
            m_OptionalProcess = Value
        End Set
    End Property

    ''' <summary>
    ''' Parámetros opcionales.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OptionalParameters() As String
        Get
            Return m_OptionalParameters
        End Get
        Set(ByVal Value As String)
            m_OptionalParameters = Value
        End Set
    End Property

    ''' <summary>
    ''' Proceso obligatorio.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MandatoryProcess() As String
        Get
            Return m_MandatoryProcess
        End Get
        Set(ByVal Value As String)
            m_MandatoryProcess = Value
        End Set
    End Property

    ''' <summary>
    ''' Parámetros obligatorios.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MandatoryParameters() As String
        Get
            Return m_MandatoryParameters
        End Get
        Set(ByVal Value As String)
            m_MandatoryParameters = Value
        End Set
    End Property

    ''' <summary>
    ''' Indica si es libro virtual.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsVirtualBook() As Boolean
        Get
            Return m_IsVirtualBook
        End Get
        Set(ByVal Value As Boolean)
            m_IsVirtualBook = Value
        End Set
    End Property

    ''' <summary>
    ''' Indica si es libro en estado borrador.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsWorkSpace() As Boolean
        Get
            Return mb_IsWorkSpace
        End Get
        Set(ByVal Value As Boolean)
            mb_IsWorkSpace = Value
        End Set
    End Property

    ''' <summary>
    ''' Indica si es libro interno.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsInternalBook() As Boolean
        Get
            Return mb_IsInternalBook
        End Get
        Set(ByVal Value As Boolean)
            mb_IsInternalBook = Value
        End Set
    End Property

    ''' <summary>
    ''' Indica si es libro de excel.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsExcelBook() As Boolean
        Get
            Return mb_IsExcelBook
        End Get
        Set(ByVal Value As Boolean)
            mb_IsExcelBook = Value
        End Set
    End Property

    ''' <summary>
    ''' Nombre parcial 1.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PartialName1() As String
        Get
            Return m_PartialName1
        End Get
        Set(ByVal Value As String)
            m_PartialName1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Nombre parcial 2.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PartialName2() As String
        Get
            Return m_PartialName2
        End Get
        Set(ByVal Value As String)
            m_PartialName2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Nombre parcial 3.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PartialName3() As String
        Get
            Return m_PartialName3
        End Get
        Set(ByVal Value As String)
            m_PartialName3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Nombre parcial 4.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PartialName4() As String
        Get
            Return m_PartialName4
        End Get
        Set(ByVal Value As String)
            m_PartialName4 = Value
        End Set
    End Property

    ''' <summary>
    ''' Nombre parcial 5.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PartialName5() As String
        Get
            Return m_PartialName5
        End Get
        Set(ByVal Value As String)
            m_PartialName5 = Value
        End Set
    End Property

    Public Property TaskList1() As Integer
        Get
            Return m_TaskList1
        End Get
        Set(ByVal Value As Integer)
            m_TaskList1 = Value
        End Set
    End Property

    Public Property TaskList2() As Integer
        Get
            Return m_TaskList2
        End Get
        Set(ByVal Value As Integer)
            m_TaskList2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Carpeta.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Folder() As String
        Get
            Return m_Folder
        End Get
        Set(ByVal Value As String)
            m_Folder = Value
        End Set
    End Property

    ''' <summary>
    ''' Tabla cabecera.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HeaderTableName() As String
        Get
            Return m_HeaderTableName
        End Get
        Set(ByVal Value As String)
            m_HeaderTableName = Value
        End Set
    End Property

    ''' <summary>
    ''' Tabla detalle.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DetailTableName() As String
        Get
            ' A new object returns Nothing here, while HeaderTableName returns an empty string.
            Return m_DetailTableName
        End Get
        Set(ByVal Value As String)
            m_DetailTableName = Value
        End Set
    End Property

    ''' <summary>
    ''' Each constant equals the name of a property below. Renaming IsForModule, ModuleName or
    ''' IdObjetoObligatorio does not update these strings. The other properties have no entry here.
    ''' </summary>
    Public Class FieldName
        Public Const IsForModule As String = "IsForModule"
        Public Const ModuleName As String = "ModuleName"
        Public Const IdObjetoObligatorio As String = "IdObjetoObligatorio"
    End Class

    ''' <summary>
    ''' Es para Módulos.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsForModule() As Boolean
        Get
            Return m_IsForModule
        End Get
        Set(ByVal Value As Boolean)
            m_IsForModule = Value
        End Set
    End Property

    ''' <summary>
    ''' Nombre del Módulo.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ModuleName() As String
        Get
            ' This is Nothing until set, while IsForModule defaults to False. The two values are
            ' not kept in step.
            Return m_ModuleName
        End Get
        Set(ByVal Value As String)
            m_ModuleName = Value
        End Set
    End Property

    Public Property IdObjetoObligatorio() As Integer
        Get
            Return mi_IdObjetoObligatorio
        End Get
        Set(ByVal Value As Integer)
            mi_IdObjetoObligatorio = Value
        End Set
    End Property

    Public Property projectId() As Integer
        Get
            ' Only the setter below writes ms_projectId, so it holds either Nothing or the text
            ' form of an Integer.
            Return ms_projectId
        End Get
        Set(ByVal Value As Integer)
            ' The number is stored in its text form. For example, 42 is kept as "42".
            ms_projectId = Value
        End Set
    End Property

    Public Property sobrenombre() As String
        Get
            Return m_sobrenombre
        End Get
        Set(ByVal Value As String)
            m_sobrenombre = Value
        End Set
    End Property

#Region "Enums"

    ''' <summary>
    ''' The members take implicit values Active = 0 and Inactive = 1. Inserting or reordering
    ''' members changes those numbers for any status stored as an integer.
    ''' </summary>
    Enum eStatus
        Active
        Inactive
    End Enum

#End Region

End Class

End Namespace
