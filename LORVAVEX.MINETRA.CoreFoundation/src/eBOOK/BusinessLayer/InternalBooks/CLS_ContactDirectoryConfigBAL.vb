' Business-layer wrapper for contact directory configuration records that passes reads, lookups,
' validation, deletion and searches straight to one data-layer instance, which also holds the
' connection string. Save validates a record and then inserts or updates it depending on its Id.
' GetOrInstallDefaultDirectory finds the default configuration, or creates its backing book and
' configuration row when they are absent. The class also meets the IInternalBook contract with a
' fixed name, description, version and a five-field template layout. ConnectionString should be
' set before any data call, since every data method works through the same m_DAL.
Namespace eBook.BusinessLayer.InternalBooks
Public Class CLS_ContactDirectoryConfigBAL
    Inherits CLS_InternalBook
    Implements Interfaces.IInternalBook

    Public Const m_BookName As String = "iDirectoryConfig"
    Public Const m_BookDescription As String = "Configuracion de Directorios"
    Public Const m_Version As String = "4.2.0.0"

    ''' <summary>
    ''' Single data-layer instance shared by every data method; the ConnectionString property reads
    ''' and writes straight through to it.
    ''' </summary>
    Dim m_DAL As New DataLayer.InternalBooks.CLS_ContactDirectoryConfigDAL

    Public Const m_DefaultDirectory As String = "iDirectorioSistema"

    ''' <summary>
    ''' Modelo fijo de tabla
    ''' </summary>
    Public Const m_FixedTableName As Boolean = True

#Region "Propiedades"

    ''' <summary>
    ''' Stored only in m_DAL; GetOrInstallDefaultDirectory also copies it into the CLS_Conf_Bloq it
    ''' creates.
    ''' </summary>
    Property ConnectionString() As String
        Get
            Return m_DAL.ConnectionString
        End Get

        Set(Value As String)
            m_DAL.ConnectionString = Value
        End Set

    End Property
#End Region

#Region "Metodos"

    Function GetDirectoryConfig(Row As DataRow) As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo
        Return m_DAL.GetDirectoryConfig(Row)
    End Function

    Function GetDirectoryConfig(Id As Integer) As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo
        Return m_DAL.GetDirectoryConfig(Id)
    End Function

    Function GetDirectoryConfig(Code As String) As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo
        Return m_DAL.GetDirectoryConfig(Code)
    End Function

    Function ConfigurationIsValid(ConfigurationInfo As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo) As Boolean
        Return m_DAL.ConfigurationIsValid(ConfigurationInfo)
    End Function

    Function Delete(ConfigurationID As Integer) As Integer
        Return m_DAL.Delete(ConfigurationID)
    End Function

    Function GetId(DirectoryCode As String) As Integer
        Return m_DAL.GetId(DirectoryCode)
    End Function

    Function GetSimpleHelpTable() As DataTable
        Return m_DAL.GetSimpleHelpTable
    End Function

    Function FindBy(DirectoryConfigInfo As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo) As List(Of EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo)
        Return m_DAL.FindBy(DirectoryConfigInfo)
    End Function

    ''' <summary>
    ''' Returns the data layer's Insert or Update result. A record with Id 0 is treated as new and
    ''' inserted, and any other Id is updated. When the argument is Nothing or ConfigurationIsValid
    ''' returns False, no branch returns and the function ends with the Integer default of 0, so
    ''' those two cases look the same to the caller.
    ''' </summary>
    Function Save(DirectoryConfigurationInfo As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo) As Integer
        Try
            If Not DirectoryConfigurationInfo Is Nothing Then
                If ConfigurationIsValid(DirectoryConfigurationInfo) Then
                    If DirectoryConfigurationInfo.Id = 0 Then
                        Return m_DAL.Insert(DirectoryConfigurationInfo)
                    Else
                        Return m_DAL.Update(DirectoryConfigurationInfo)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Failures from validation or persistence are written to the console and raised again
            ' as a plain Exception that carries only the original message text.
            Console.WriteLine(String.Format(Global.lb.a(1292764519), ex.Message))
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same code lookup that GetOrInstallDefaultDirectory tries first, but creates
    ''' nothing; a missing default comes back as whatever the data layer yields for an unknown code.
    ''' </summary>
    Function GetDefaultDirectoryConfig() As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo
        Return GetDirectoryConfig(Global.lb.a(1292764559))
    End Function

    ''' <summary>
    ''' Returns the Id of the default directory configuration, creating it when needed. Example:
    ''' with no configuration row and no book registered for the code, it builds the end-user book
    ''' structure and verifies it to get a book Id such as 7. It then inserts a configuration
    ''' pointing at book 7 and returns the insert result.
    ''' </summary>
    Function GetOrInstallDefaultDirectory() As Integer
        'verificar si ya existe el directorio de contacto   
        Dim ConfigurationInfo As EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo
        ConfigurationInfo = m_DAL.GetDirectoryConfig(Global.lb.a(1292764559))

        ' A configuration counts as existing only when it is found with a positive Id; an object
        ' with Id 0 falls through to the install path.
        If Not ConfigurationInfo Is Nothing AndAlso ConfigurationInfo.Id > 0 Then
            Return ConfigurationInfo.Id
        Else
            Dim DirectoryBookId As Integer
            Dim ConfigurationBloq As New DataLayer.CLS_Conf_Bloq With {.ConnectionString = Me.ConnectionString}
            ' Book registration is looked up with the same code as the configuration, through the
            ' current connection string.
            DirectoryBookId = ConfigurationBloq.GetBookId(Global.lb.a(1292764559))

            ' Zero or negative means no book is registered, so the end-user structure is built and
            ' passed to VerifyBookStruct with False; its result becomes the book Id.
            If DirectoryBookId <= 0 Then
                Dim BookBAL As New BusinessLayer.CLS_Book
                Dim defBooks As New BusinessLayer.DefaultBooks.EndUser
                Dim BookStruct = defBooks.GetEndUserBookStructure(Global.lb.a(1292865563))

                DirectoryBookId = BookBAL.VerifyBookStruct(BookStruct, False)
            End If

            ' Only a positive book Id lets the configuration be created; otherwise an exception is
            ' raised and nothing is inserted.
            If DirectoryBookId > 0 Then
                ConfigurationInfo = New EntityObjects.InternalBooks.CLS_ContactDirectoryConfigInfo
                ConfigurationInfo.BookId = DirectoryBookId
                ConfigurationInfo.Code = Global.lb.a(1292764559)
                ConfigurationInfo.Description = Global.lb.a(1292764582)
                ConfigurationInfo.Name = Global.lb.a(1292764644)

                ' The insert result is returned directly, without re-reading the new row.
                Return m_DAL.Insert(ConfigurationInfo)
            Else
                Throw New Exception(Global.lb.a(1292764667))
            End If
        End If
    End Function

    Function GetSimpleHelpTable(Bookid As Integer) As DataTable
        Return m_DAL.GetSimpleHelpTable(Bookid)
    End Function
#End Region

#Region "Propiedades Heredadas"

    ''' <summary>
    ''' The interface properties return values from lb.a rather than the public constants declared
    ''' at the top of the class.
    ''' </summary>
    ReadOnly Property BookName As String Implements Interfaces.IInternalBook.BookName
        Get
            Return Global.lb.a(1292764228)
        End Get
    End Property

    ReadOnly Property BookDescription As String Implements Interfaces.IInternalBook.BookDescription
        Get
            Return Global.lb.a(1292764253)
        End Get
    End Property

    ReadOnly Property Version As String Implements Interfaces.IInternalBook.Version
        Get
            Return Global.lb.a(1292764286)
        End Get
    End Property
    ''' <summary>
    ''' Always True, matching m_FixedTableName.
    ''' </summary>
    ReadOnly Property FixedHeaderTable As Boolean Implements Interfaces.IInternalBook.FixedHeaderTable
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Metodos Heredados"

    ''' <summary>
    ''' Builds a new collection of five header fields on every call, all at X 5 in section "E". Rows
    ''' step down by 20 (Y 5, 25, 45, 65, 85), and tab order follows the same sequence (0, 5, 10,
    ''' 15, 35). BaseField runs from 1 to 4 for the first four fields and is 0 for the last.
    ''' </summary>
    Function GetTemplateFieldStruct() As BusinessLayer.CLS_Template_Field_Collection Implements Interfaces.IInternalBook.GetTemplateFieldStruct
        Dim Fields As New BusinessLayer.CLS_Template_Field_Collection
        Dim Field As New BusinessLayer.CLS_Template_Fields

        With Field
            .BaseField = 1
            .Coord_X = 5
            .Coord_Y = 5
            .Description = Global.lb.a(1292876496)
            .FieldName = Global.lb.a(1292876516)
            .FieldType = Global.lb.a(1292876521)
            .isMandatory = True
            .Letter = String.Empty
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 0
            Fields.Add(Field)
        End With

        ' Each entry gets its own CLS_Template_Fields instance before its properties are set.
        Field = New BusinessLayer.CLS_Template_Fields
        With Field
            .BaseField = 2
            .Coord_X = 5
            .Coord_Y = 25
            .Description = Global.lb.a(1292876541)
            .FieldName = Global.lb.a(1292876056)
            .FieldType = Global.lb.a(1292869724)
            .isMandatory = True
            .Letter = String.Empty
            ' The first field sets no Length; from here on each field does, with 50 here and 500
            ' for the next one.
            .Length = 50
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 5
            Fields.Add(Field)
        End With

        Field = New BusinessLayer.CLS_Template_Fields
        With Field
            .BaseField = 3
            .Coord_X = 5
            .Coord_Y = 45
            .Description = Global.lb.a(1292874233)
            .FieldName = Global.lb.a(1292876114)
            .FieldType = Global.lb.a(1292869724)
            .isMandatory = False
            .Letter = String.Empty
            .Length = 500
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 10
            Fields.Add(Field)
        End With

        Field = New BusinessLayer.CLS_Template_Fields
        With Field
            .BaseField = 4
            .Coord_X = 5
            .Coord_Y = 65
            .Description = Global.lb.a(1292816988)
            .FieldName = Global.lb.a(1292864866)
            .FieldType = Global.lb.a(1292875783)
            .isMandatory = True
            ' The fourth and fifth fields share a FieldType value and are the only ones whose
            ' Letter comes from lb.a instead of String.Empty.
            .Letter = Global.lb.a(1292875786)
            .Length = 50
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 15
            Fields.Add(Field)
        End With

        Field = New BusinessLayer.CLS_Template_Fields
        With Field
            .BaseField = 0
            .Coord_X = 5
            .Coord_Y = 85
            .Description = Global.lb.a(1292764300)
            .FieldName = Global.lb.a(1292764319)
            .FieldType = Global.lb.a(1292875783)
            .isMandatory = False
            .Letter = Global.lb.a(1292877974)
            .Length = 50
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 35
            Fields.Add(Field)
        End With

        Return Fields
    End Function

#End Region

End Class
End Namespace
