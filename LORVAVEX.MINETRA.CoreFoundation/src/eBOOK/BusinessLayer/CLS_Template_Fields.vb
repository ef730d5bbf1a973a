' Holds one template field's settings and converts them to and from three storage shapes picked by
' the FieldType code: CLS_DOC_GRL01 for Texto, Fecha, Clave and the Ltr_NoPhrase code,
' CLS_TemplateFieldInfo saved through CLS_DOC_CVE02 for the Ltr_YesPhrase code, and CLS_Doc_Num03
' for Numero. Initialize copies a stored record into the properties, and InitialiceDataType builds
' one back from them. Save (after Validate), Delete and FindBy route through the same type switch.
' dataIsValid checks entered values against a help dictionary cached in mHelp or against the
' Validation rule, and LookforDuplicateData finds another document holding a Unique value. Shared
' helpers build fields from table schemas and load a template's fields.
Option Strict Off
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables
Imports LORVAVEX.EVRERA.GLOBAL.CONFIG
Namespace eBook.BusinessLayer
    Public Class CLS_Template_Fields

#Region "Declaraciones"
        ''' <summary>
        ''' Each member's name, upper-cased through ToString, is a FieldType code: TEXTO, FECHA,
        ''' CLAVE and NUMERO. The switches in Initialize, Save, InitialiceDataType and Delete add
        ''' two more codes, the upper-cased Ltr_YesPhrase and Ltr_NoPhrase resource strings, so they
        ''' recognise six codes in all.
        ''' </summary>
        Enum eFieldTypes
            Texto
            Fecha
            Clave
            Numero
        End Enum
        ''' <summary>
        ''' Help dictionary for HelpId, filled by the first Help call and returned by later calls
        ''' while it holds an object. Both Help overloads and both dataIsValid overloads share it,
        ''' so a later change of HelpId or of the connection string does not reload a dictionary
        ''' that is already cached.
        ''' </summary>
        Private mHelp As CLS_TabEstInfo
#End Region

        ''' <summary>
        ''' Leaves every property at its declared default. FindBy uses such an instance as the
        ''' baseline for unset search values, and the schema helpers fill one in by hand.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Loads the field from storage by its type code and id. An unknown code, a blank code, an
        ''' id of 0 or less, or a record that is not found all leave the instance at its defaults,
        ''' marked at most by a console message.
        ''' </summary>
        Public Sub New(ByVal FieldType As String, ByVal FieldId As Int32)
            Call Initialize(FieldType, FieldId)
        End Sub
        ''' <summary>
        ''' Copies a text-like record into the properties; FindBy wraps each CLS_DOC_GRL01 search
        ''' result this way.
        ''' </summary>
        Public Sub New(TextoFecha As CLS_DOC_GRL01)
            Call Initialize(TextoFecha)
        End Sub
        ''' <summary>
        ''' Copies a CLS_TemplateFieldInfo, the shape used by the Ltr_YesPhrase code; in this path
        ''' Length is reset to 50 instead of being read from the record.
        ''' </summary>
        Public Sub New(ByVal Clave As CLS_TemplateFieldInfo)
            Call Initialize(Clave)
        End Sub
        ''' <summary>
        ''' Copies a numeric record; FieldType always becomes NUMERO and Length 50, whatever the
        ''' record holds.
        ''' </summary>
        Public Sub New(ByVal Numero As CLS_Doc_Num03)
            Call Initialize(Numero)
        End Sub

#Region "Properties"
        ''' <summary>
        ''' Obtiene o establece el identificador de la descripción del campo.
        ''' </summary>
        Public Property Id As Int32
        ''' <summary>
        ''' Obtiene o establece la etiqueta del campo.
        ''' </summary>
        Public Property Description As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el tipo de sección donde se ubica el campo
        ''' </summary>
        Public Property SectionType As Char
        ''' <summary>
        ''' Obtiene o establece si el campo es obligatorio
        ''' </summary>
        Public Property isMandatory As Boolean = False
        ''' <summary>
        ''' Obtiene o establece el identificador de la ayuda relacionada con el campo
        ''' </summary>
        Public Property HelpId As Int32
        ''' <summary>
        ''' Obtiene o establece el campo padre
        ''' </summary>
        Public Property ParentField As String = String.Empty
        ''' <summary>
        ''' Round-trips to Cmp_Filtro in the text and numeric records and to FilterField in
        ''' CLS_TemplateFieldInfo; FindBy does not use it as a search value.
        ''' </summary>
        Public Property FilterField As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece la tabla que se liga simultaneamente a este campo
        ''' </summary>
        Public Property BindingTable As Int32
        ''' <summary>
        ''' Obtiene o establece el campo de la tabla<see cref="BindingTable"></see> que muestra la descripción de los valores que se despliegan al presionar la F1
        ''' </summary>
        Public Property BindingField As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece si el campo sea una llave primaria
        ''' </summary>
        Public Property isKeyField As Boolean = False
        ''' <summary>
        ''' Obtiene o establece la plantilla a la que está relacionado el campo
        ''' </summary>
        Public Property TemplateId As Int32
        ''' <summary>
        ''' Both the getter and the setter trim and upper-case, so the Select Case switches can
        ''' compare against upper-cased codes. Example: " texto " is stored and read as "TEXTO".
        ''' Assigning Nothing throws a NullReferenceException from value.Trim.
        ''' </summary>
        Public Property FieldType As String
            Get
                Return _Tipo.Trim.ToUpper
            End Get
            Set(value As String)
                _Tipo = value.Trim.ToUpper
            End Set
        End Property
        ''' <summary>
        ''' Backing store for FieldType. Its String.Empty default matches no type code, so on a
        ''' fresh instance Validate throws and InitialiceDataType returns Nothing.
        ''' </summary>
        Private _Tipo As String = String.Empty

        ''' <summary>
        ''' When True, dataIsValid returns no message for any non-blank value; the record stores it
        ''' in Oculto as yes or no phrase text.
        ''' </summary>
        Public Property Hide As Boolean = False
        ''' <summary>
        ''' Obtiene o establece si el campo debe integrarse a la base de datos
        ''' </summary>
        Public Property ActualizaChecka As Boolean = True
        ''' <summary>
        ''' Obtiene o establece si el campo será una contraseña
        ''' </summary>
        Public Property isPassword As Boolean = False

        ''' <summary>
        ''' Like isPassword, only the CLS_TemplateFieldInfo shape carries this value; the text and
        ''' numeric records neither fill it nor save it.
        ''' </summary>
        Public Property PasswordTable As Int32

        ''' <summary>
        ''' The setter narrows the Int32 value into an Int16 backing field, so only lengths within
        ''' the Int16 range can be held.
        ''' </summary>
        Public Property Length As Int32
            Get
                Return _Length
            End Get
            Set(value As Int32)
                _Length = value
            End Set
        End Property
        ''' <summary>
        ''' Default 50. Initialize forces the same value for CLS_TemplateFieldInfo and numeric
        ''' records, and the schema helpers give it to every non-text field.
        ''' </summary>
        Private _Length As Int16 = 50

        ''' <summary>
        ''' Rule text read by IsValidNumber, which dataIsValid calls only for NUMERO fields with no
        ''' HelpId. The forms are "&lt;max", "&gt;min", "min~max" or a comma list, each allowing a
        ''' trailing "=". Only the numeric record stores it, as Valida.
        ''' </summary>
        Public Property Validation As String = String.Empty

        Public Property TabIndex As Int32

        ''' <summary>
        ''' Text and numeric records keep this value as a single character. InitialiceDataType
        ''' stores the first character of its decimal text, and Initialize reads that character back
        ''' only when it is a digit above 0. So values from 1 to 9 round-trip, and a 0 is never read
        ''' back.
        ''' </summary>
        Public Property BaseField As Int32

        ''' <summary>
        ''' Carried only by the CLS_TemplateFieldInfo shape.
        ''' </summary>
        Public Property WebService As String = String.Empty
        ''' <summary>
        ''' When True, dataIsValid skips the help-dictionary check and the LookforDuplicateData
        ''' methods run their table query; when False those methods return 0 without querying.
        ''' </summary>
        Public Property Unique As Boolean = False

        ''' <summary>
        ''' When True, dataIsValid accepts the value without consulting the help dictionary.
        ''' </summary>
        Public Property Multiple As Boolean = False
        Public Property Formula As String = String.Empty
        ''' <summary>
        ''' Numeric fields need one before Save, because Validate throws otherwise. The schema
        ''' helpers assign it through GetLetter as A, B, C and so on, in column order.
        ''' </summary>
        Public Property Letter As String = String.Empty
        Public Property CalculationOrder As Int32
        Public Property Read_Only As Boolean = False
        Public Property Definitive As Boolean = False
        Public Property FieldName As String = String.Empty
        Public Property Documentation As String = String.Empty
        Public Property SpecialValidation As String = String.Empty
        Public Property SpecialFunction As String = String.Empty
        Public Property AutomaticSpecialFunction As Boolean = False

        Public Property LinkToBook As Int32
        Public Property UseColor As Boolean = False
        ''' <summary>
        ''' Saved as LinkVista of the numeric record.
        ''' </summary>
        Public Property View As Int32

        ''' <summary>
        ''' Obtiene o establece el valor por default del campo.
        ''' </summary>
        Public Property DefaultValue As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el tipo de controlador (Horas con minutos u Horas enteras) para el campo de horas.
        ''' </summary>
        ''' <value>Cuando el valor es cierto, el tipo es para horas con minutos, cuando es falso, es de horas enteras</value>
        Public Property HourType As Boolean = False
        ''' <summary>
        ''' Obtiene o establece el indice de la página en la que se va a pintar el campo.
        ''' </summary>
        Public Property PageIndex As Int32
        ''' <summary>
        ''' Layout position. GetFieldCollection stacks fields starting at (5, 5), while
        ''' GetFieldConfiguration leaves both coordinates at 0.
        ''' </summary>
        Public Property Coord_X As Int32
        Public Property Coord_Y As Int32
        ''' <summary>
        ''' Held in an Int16 backing field like Length; default 112.
        ''' </summary>
        Public Property Width As Int32
            Get
                Return _Width
            End Get
            Set(value As Int32)
                _Width = value
            End Set
        End Property
        Private _Width As Int16 = 112
        ''' <summary>
        ''' Only numeric records store it, as Totalizable.
        ''' </summary>
        Public Property isTotalizable As Boolean
        Public Property MultiLine As Boolean = False
        ''' <summary>
        ''' Text records store it in Field_is_Email as the integer 1 or 0.
        ''' </summary>
        Public Property IsEmail As Boolean = False
        Public Property EnvironmentVariable As eVariable
        Public Property DisplayFormat As String = String.Empty
        ''' <summary>
        ''' Unlike most string properties here, these two have no String.Empty default and start as
        ''' Nothing.
        ''' </summary>
        Public Property FunctionInParameters As String
        Public Property FunctionOutParameters As String
#End Region

#Region "Methods"

        ''' <summary>
        ''' Picks which storage class to read from the type code, then copies the found record
        ''' through the matching Initialize overload. A record counts as found only when its id
        ''' comes back greater than 0.
        ''' </summary>
        Private Sub Initialize(ByVal FieldType As String, ByVal FieldId As Int32)
            Dim CMP_TEXT As CLS_DOC_GRL01
            Dim CMP_DATE As CLS_TemplateFieldInfo
            Dim CMP_NUMB As CLS_Doc_Num03
            Try
                ' Nothing, a blank code or an id of 0 or less skips every lookup, so the instance
                ' stays at its defaults.
                If Not FieldType Is Nothing AndAlso Not FieldType.Trim = String.Empty AndAlso FieldId > 0 Then
                    Select Case FieldType.Trim.ToUpper
                        ' The Ltr_YesPhrase code reads through CLS_DOC_CVE02 instead of a record
                        ' constructor, and a missing record is passed over without a console
                        ' message.
                        Case My.Resources.Ltr_YesPhrase.ToUpper
                            CMP_DATE = New CLS_DOC_CVE02().GetEntityObject(FieldId)
                            If CMP_DATE.Id > 0 Then
                                Me.Initialize(CMP_DATE)
                            End If
                        ' Texto, Fecha, Clave and the Ltr_NoPhrase code share one record type.
                        ' Which of them the field ends up as comes from the record's F_Obs value,
                        ' not from the code passed in.
                        Case eFieldTypes.Texto.ToString.ToUpper, eFieldTypes.Fecha.ToString.ToUpper, eFieldTypes.Clave.ToString.ToUpper, My.Resources.Ltr_NoPhrase.ToUpper
                            CMP_TEXT = New CLS_DOC_GRL01(FieldId)
                            If CMP_TEXT.Id_Dato01 > 0 Then
                                Me.Initialize(CMP_TEXT)
                            Else
                                Console.WriteLine("No se encontró el campo que se busca.")
                            End If
                        ' NUMERO records always come back as NUMERO.
                        Case eFieldTypes.Numero.ToString.ToUpper
                            CMP_NUMB = New CLS_Doc_Num03(FieldId)
                            If CMP_NUMB.Id_Num > 0 Then
                                Me.Initialize(CMP_NUMB)
                            Else
                                Console.WriteLine("No se encontró el campo que se busca.")
                            End If
                    End Select
                Else
                    Console.WriteLine("Se debe especificar el tipo de campo que se busca, así como el identificador de la descripción del campo")
                End If
            Catch ex As Exception
                ' Only the inner message is carried into the new exception; the original exception
                ' object is not attached to it.
                Console.WriteLine(String.Format("No se puede obtener la información ""{0}""", ex.Message))
                Throw New Exception(String.Format("No se puede obtener la información ""{0}""", ex.Message))
            Finally

            End Try
        End Sub
        ''' <summary>
        ''' Maps the text-like record column by column. Yes/no phrase columns become Booleans and
        ''' F_Obs becomes the type code. The numeric-only properties, such as Formula, Letter,
        ''' Validation, CalculationOrder and isTotalizable, stay at their defaults.
        ''' </summary>
        Private Sub Initialize(ByVal TextoFecha As CLS_DOC_GRL01)
            Dim tmpField As Char
            Try
                If Not TextoFecha Is Nothing Then
                    With TextoFecha
                        ' These phrase flags are trimmed and upper-cased on both sides before the
                        ' comparison, so stored padding or lower case still matches the
                        ' Ltr_YesPhrase resource.
                        Me.AutomaticSpecialFunction = IIf(.FuncionAutomatica.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        ' CmpBase holds one character. Only a digit whose value is above 0 sets
                        ' BaseField, so a blank, a non-digit or '0' leaves BaseField at its
                        ' current value.
                        If CStr(.CmpBase) <> String.Empty Then
                            If IsNumeric(.CmpBase) Then
                                tmpField = .CmpBase
                                If CInt(tmpField.ToString) > 0 Then
                                    tmpField = .CmpBase
                                    Me.BaseField = CInt(tmpField.ToString)
                                End If
                            End If
                        End If
                        Me.BindingField = .Cmp_Binding
                        Me.BindingTable = .Tab_Bng
                        Me.DefaultValue = .DefValue
                        ' Rel_Def, O_Dato, Multiple and Unico are compared with Ltr_YesPhrase as
                        ' stored, without Trim or ToUpper, unlike the other phrase flags in this
                        ' mapping.
                        Me.Definitive = IIf(.Rel_Def = My.Resources.Ltr_YesPhrase, True, False)
                        Me.Description = .Dato_Gen
                        Me.Documentation = TextoFecha.Documentacion
                        Me.FieldName = .Nombre
                        ' F_Obs codes: '1' gives FECHA, '2' gives CLAVE and '3' gives the
                        ' Ltr_NoPhrase code. Anything else gives TEXTO, including the '0' that
                        ' InitialiceDataType writes for TEXTO.
                        Select Case .F_Obs
                            Case "1"c
                                Me.FieldType = eFieldTypes.Fecha.ToString.ToUpper
                            Case "2"c
                                Me.FieldType = eFieldTypes.Clave.ToString.ToUpper
                            Case "3"c
                                Me.FieldType = My.Resources.Ltr_NoPhrase.ToUpper
                            Case Else
                                Me.FieldType = eFieldTypes.Texto.ToString.ToUpper
                        End Select
                        Me.FilterField = .Cmp_Filtro
                        Me.HelpId = .C_Dato
                        Me.Hide = IIf(.Oculto.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        Me.ActualizaChecka = IIf(.ActualizaChecka.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        Me.Id = .Id_Dato01
                        Me.isKeyField = IIf(.Llave.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        Me.isMandatory = IIf(.O_Dato = My.Resources.Ltr_YesPhrase, True, False)
                        Me.HourType = TextoFecha.HourType
                        Me.Length = .Longitud
                        Me.PageIndex = .Page_Index
                        Me.ParentField = .Cmp_Padre
                        Me.Multiple = IIf(.Multiple = My.Resources.Ltr_YesPhrase, True, False)
                        Me.Read_Only = IIf(.SoloLectura.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        Me.SectionType = .Tipo_Sec
                        Me.SpecialFunction = .FuncionEsp
                        Me.SpecialValidation = .ValidacionEsp
                        Me.TabIndex = .Idx_Tab
                        Me.TemplateId = .Cve_Doc
                        Me.Unique = IIf(.Unico = My.Resources.Ltr_YesPhrase, True, False)
                        Me.Coord_X = .Coord_X
                        Me.Coord_Y = .Coord_Y
                        Me.Width = .Width
                        Me.MultiLine = .Multilinea
                        ' Field_is_Email counts as True only when it equals 1; any other number
                        ' gives False.
                        Me.IsEmail = IIf(.Field_is_Email = 1, True, False)
                        Me.EnvironmentVariable = .EnvironmentVariable
                        Me.DisplayFormat = .DisplayFormat
                        Me.FunctionInParameters = .FunctionInParameters
                        Me.FunctionOutParameters = .FunctionOutParameters
                    End With
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede obtener la información ""{0}""", ex.Message))
                Throw New Exception(String.Format("No se puede obtener la información ""{0}""", ex.Message))
            Finally

            End Try
        End Sub
        ''' <summary>
        ''' Copies property for property, since this record already uses the class's own names and
        ''' Boolean flags. MultiLine, IsEmail and HourType are not part of this mapping and keep
        ''' their defaults.
        ''' </summary>
        Private Sub Initialize(ByVal Clave As CLS_TemplateFieldInfo)
            Try
                If Not Clave Is Nothing Then
                    With Clave
                        Me.AutomaticSpecialFunction = .AutomaticSpecialFunction
                        Me.BaseField = .BaseField
                        Me.BindingField = .BindingField
                        Me.BindingTable = .BindingTable
                        Me.DefaultValue = .DefaultValue
                        Me.Definitive = .Definitive
                        Me.Description = .Description
                        Me.Documentation = .Documentation
                        Me.FieldName = .FieldName
                        Me.FieldType = .FieldType
                        Me.FilterField = .FilterField
                        Me.HelpId = .HelpId
                        Me.Hide = .Hide
                        Me.Id = .Id
                        Me.isKeyField = .IsKeyField
                        Me.isMandatory = .IsMandatory
                        Me.isPassword = .IsPassword
                        ' Length is set to 50 rather than copied from the record.
                        Me.Length = 50
                        Me.PageIndex = .PageIndex
                        Me.ParentField = .ParentField
                        Me.PasswordTable = .PasswordTable
                        Me.Read_Only = .ReadOnly
                        Me.SectionType = .SectionType
                        Me.SpecialFunction = .SpecialFunction
                        Me.SpecialValidation = .SpecialValidation
                        Me.TabIndex = .TabIndex
                        Me.TemplateId = .TemplateId
                        Me.Unique = .Unique
                        Me.WebService = .WebService
                        Me.Coord_X = .Coord_X
                        Me.Coord_Y = .Coord_Y
                        Me.Width = .Width
                        Me.EnvironmentVariable = .EnvironmentVariable
                        Me.DisplayFormat = .DisplayFormat
                        Me.FunctionInParameters = .FunctionInParameters
                        Me.FunctionOutParameters = .FunctionOutParameters
                    End With
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede obtener la información ""{0}""", ex.Message))
                Throw New Exception(String.Format("No se puede obtener la información ""{0}""", ex.Message))
            Finally

            End Try
        End Sub
        ''' <summary>
        ''' Maps the numeric record like the text one and adds Formula, Letter, LinkToBook,
        ''' UseColor, Validation, View, CalculationOrder and isTotalizable. MultiLine, IsEmail,
        ''' HourType and ActualizaChecka are left at their defaults.
        ''' </summary>
        Private Sub Initialize(ByVal Numero As CLS_Doc_Num03)
            Dim tmpField As Char
            Try
                If Not Numero Is Nothing Then
                    With Numero
                        Me.AutomaticSpecialFunction = IIf(.FuncionAutomatica.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        If CStr(.CmpBase) <> String.Empty Then
                            If IsNumeric(.CmpBase) Then
                                tmpField = .CmpBase
                                If CInt(tmpField.ToString) > 0 Then
                                    tmpField = .CmpBase
                                    Me.BaseField = CInt(tmpField.ToString)
                                End If
                            End If
                        End If
                        Me.BindingField = .Cmp_Binding
                        Me.BindingTable = .Tab_Bng
                        Me.DefaultValue = .DefValue
                        Me.Definitive = IIf(.Rel_Def = My.Resources.Ltr_YesPhrase, True, False)
                        Me.Description = .Dato_Num
                        Me.Documentation = .Documentacion
                        Me.FieldName = .Nombre
                        ' The type is always NUMERO; there is no F_Obs lookup on this path.
                        Me.FieldType = eFieldTypes.Numero.ToString.ToUpper
                        Me.FilterField = .Cmp_Filtro
                        Me.HelpId = .C_Num
                        Me.Hide = IIf(.Oculto.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        Me.Id = .Id_Num
                        Me.isKeyField = IIf(.Llave.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        Me.isMandatory = IIf(.O_Num = My.Resources.Ltr_YesPhrase, True, False)
                        Me.CalculationOrder = .OrdenCalculo
                        Me.Formula = .Formula
                        Me.Length = 50
                        Me.PageIndex = .Page_Index
                        Me.ParentField = .Cmp_Padre
                        Me.Letter = .Letra
                        Me.LinkToBook = .LinkBook
                        Me.UseColor = .UseColor
                        Me.Read_Only = IIf(.SoloLectura.Trim.ToUpper = My.Resources.Ltr_YesPhrase.ToUpper, True, False)
                        Me.SectionType = .Tipo_Sec
                        Me.SpecialFunction = .FuncionEsp
                        Me.SpecialValidation = .ValidacionEsp
                        Me.TabIndex = .Idx_Tab
                        Me.TemplateId = .Cve_Doc
                        ' Gives the same result as the IIf form used elsewhere, because the
                        ' comparison itself yields the Boolean.
                        Me.Unique = .Unico = My.Resources.Ltr_YesPhrase
                        Me.Validation = .Valida
                        Me.View = .LinkVista
                        Me.Coord_X = .Coord_X
                        Me.Coord_Y = .Coord_Y
                        Me.Width = .Width
                        Me.isTotalizable = .Totalizable
                        Me.EnvironmentVariable = .EnvironmentVariable
                        Me.DisplayFormat = .DisplayFormat
                        Me.FunctionInParameters = .FunctionInParameters
                        Me.FunctionOutParameters = .FunctionOutParameters
                    End With
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede obtener la información ""{0}""", ex.Message))
                Throw New Exception(String.Format("No se puede obtener la información ""{0}""", ex.Message))
            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Loads the help dictionary for HelpId on first use and caches it in mHelp. It returns
        ''' Nothing when HelpId is 0 or less or when the loaded entry's Id is 0 or less. Once mHelp
        ''' holds an object, that object is returned without another load.
        ''' </summary>
        Public Function Help() As CLS_TabEstInfo
            If mHelp Is Nothing Then
                If Me.HelpId > 0 Then
                    Dim HLP As New CLS_HELP
                    mHelp = HLP.GetHelp(Me.HelpId)
                    If mHelp.Id > 0 Then
                        Return mHelp
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                Return mHelp
            End If
        End Function
        ''' <summary>
        ''' Caches the same way as Help(), but a first load goes through the given connection
        ''' string. Because the cache is shared, whichever overload loads first decides which
        ''' database the dictionary came from.
        ''' </summary>
        Public Function Help(connectionString As String) As CLS_TabEstInfo
            If mHelp Is Nothing Then
                If Me.HelpId > 0 Then
                    Dim HLP As New CLS_HELP With {.ConnectionString = connectionString}
                    mHelp = HLP.GetHelp(Me.HelpId)
                    If mHelp.Id > 0 Then
                        Return mHelp
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                Return mHelp
            End If
        End Function

#Region "Métodos relacionados a la validación del campo"
        ''' <summary>
        ''' Returns an empty string when Data is acceptable, otherwise a single message, since each
        ''' path sets at most one. Blank data fails only for mandatory fields. A Read_Only or Hide
        ''' field accepts any non-blank value, and otherwise the type code picks the check. CLAVE
        ''' and the Ltr_NoPhrase code have no check, so any non-blank value passes. Data must not be
        ''' Nothing, because Data.Trim runs first.
        ''' </summary>
        Public Function dataIsValid(ByVal Data As String) As String
            Dim msg As String = String.Empty
            If Not Data.Trim = String.Empty Then
                ' A blank value still fails for a mandatory field even when the field is Read_Only
                ' or hidden, because that check sits in the outer Else.
                If Me.Read_Only Or Me.Hide Then
                    msg = String.Empty
                Else
                    Select Case Me.FieldType.Trim.ToUpper
                        Case My.Resources.Ltr_YesPhrase.ToUpper, eFieldTypes.Texto.ToString.ToUpper
                            ' Called only to fill mHelp. The returned value is discarded, and the
                            ' check below reads mHelp directly.
                            Help()
                            ' Unique fields, Multiple fields and fields without a dictionary skip
                            ' the dictionary check, so any non-blank value passes for them.
                            If Not Me.Unique Then
                                Dim HLP As New CLS_HELP
                                If Not mHelp Is Nothing Then
                                    If Not Me.Multiple Then
                                        If Not HLP.ChkifExistsinHelp(mHelp, Data.Trim) Then
                                            msg = String.Format("El valor ""{0}"" no cumple con los valores poestablecidos en el diccionario de datos ({1}). ", Data, mHelp.Description)
                                        End If
                                    End If
                                End If
                            End If
                        ' IsDate uses the current culture's date formats, so the same day-first
                        ' text can pass under one culture setting and fail under another.
                        Case eFieldTypes.Fecha.ToString.ToUpper
                            If Not IsDate(Data) Then
                                msg = My.Resources.Msg_NotValidDate
                            End If
                        Case eFieldTypes.Numero.ToString.ToUpper
                            If Me.HelpId > 0 Then
                                ' Unlike the TEXTO path, the result of Help is written back to
                                ' mHelp. A lookup that yields Nothing therefore clears the cache,
                                ' and the dictionary check below is skipped.
                                Me.mHelp = Me.Help
                                If Not Me.Unique Then
                                    Dim lHlp As New CLS_HELP
                                    If Not Me.mHelp Is Nothing Then
                                        If Not Me.Multiple Then
                                            If Not lHlp.ChkifExistsinHelp(mHelp, Data.Trim) Then
                                                msg = String.Format("El valor ""{0}"" no cumple con los valores poestablecidos en el diccionario de datos ({1}). ", Data, mHelp.Description)
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                ' With no HelpId, the value is checked as a number against the
                                ' Validation rule instead.
                                msg = Me.IsValidNumber(Data)
                            End If

                    End Select
                End If
            Else
                ' The message names the field by Description, not by FieldName.
                If Me.isMandatory Then
                    msg = String.Format(" El dato ""{0}"" es obligatorio ", Me.Description)
                End If
            End If
            Return msg
        End Function
        ''' <summary>
        ''' Runs the same checks as dataIsValid(Data), with every dictionary load and lookup going
        ''' through connectionString.
        ''' </summary>
        Public Function dataIsValid(ByVal Data As String, connectionString As String) As String
            Dim msg As String = String.Empty
            If Not Data.Trim = String.Empty Then
                If Me.Read_Only Or Me.Hide Then
                    msg = String.Empty
                Else
                    Select Case Me.FieldType.Trim.ToUpper
                        Case My.Resources.Ltr_YesPhrase.ToUpper, eFieldTypes.Texto.ToString.ToUpper
                            Help(connectionString)
                            If Not Me.Unique Then
                                ' HLP is typed As Object, so ChkifExistsinHelp is bound at run
                                ' time, which Option Strict Off permits. AndAlso makes the lookup
                                ' run only when a dictionary exists and the field is not Multiple.
                                Dim HLP As Object = New CLS_HELP With {.ConnectionString = connectionString}
                                If Not Me.mHelp Is Nothing AndAlso Not Me.Multiple AndAlso Not HLP.ChkifExistsinHelp(Me.mHelp, Data.Trim) Then
                                    msg = String.Format("El valor ""{0}"" no cumple con los valores poestablecidos en el diccionario de datos ({1}). ", Data, mHelp.Description)
                                End If
                            End If
                        Case eFieldTypes.Fecha.ToString.ToUpper
                            If Not IsDate(Data) Then
                                msg = My.Resources.Msg_NotValidDate
                            End If
                        Case eFieldTypes.Numero.ToString.ToUpper
                            If Me.HelpId > 0 Then
                                Me.mHelp = Me.Help(connectionString)
                                If Not Me.Unique Then
                                    Dim lHlp As New CLS_HELP With {.ConnectionString = connectionString}
                                    If Not Me.mHelp Is Nothing Then
                                        If Not Me.Multiple Then
                                            If Not lHlp.ChkifExistsinHelp(mHelp, Data.Trim) Then
                                                msg = String.Format("El valor ""{0}"" no cumple con los valores poestablecidos en el diccionario de datos ({1}). ", Data, mHelp.Description)
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                msg = Me.IsValidNumber(Data)
                            End If

                    End Select
                End If
            Else
                If Me.isMandatory Then
                    msg = String.Format(" El dato ""{0}"" es obligatorio ", Me.Description)
                End If
            End If
            Return msg
        End Function
        ''' <summary>
        ''' Returns an empty string or one message. A blank value passes, a non-numeric one fails,
        ''' and otherwise the Validation rule applies. The first symbol found in the order &lt;,
        ''' &gt;, ~, comma decides the rule type, so a rule holding both '&lt;' and '~' is read as a
        ''' '&lt;' rule. A rule with none of these symbols adds no check.
        ''' </summary>
        Private Function IsValidNumber(ByVal number As String) As String
            Dim msg As String = String.Empty
            Try
                Dim CorrectValue As Boolean = False
                If number.Trim <> String.Empty Then
                    If Not IsNumeric(number.Trim) Then
                        msg = String.Format("El campo ""{0}"" solo acepta números.", Me.Description)
                    Else
                        If Me.Validation.Trim <> String.Empty Then
                            If Me.Validation.Trim.LastIndexOf("<") > -1 Then
                                Dim chr As Char()
                                If Me.Validation.Trim.LastIndexOf("=") > -1 Then
                                    ' For "<100=" (length 5), ToCharArray(1, 3) keeps "100"; for
                                    ' "<100" (length 4), the other branch also uses ToCharArray(1,
                                    ' 3). The '=' has to come last: in "<=100" the cut keeps
                                    ' "=10", Double.Parse throws, and the Catch wraps the error.
                                    chr = Me.Validation.Trim.ToCharArray(1, Me.Validation.Trim.Length - 2)
                                Else
                                    chr = Me.Validation.Trim.ToCharArray(1, Me.Validation.Trim.Length - 1)
                                End If
                                ' The number is rejected when it is above the bound, whether or
                                ' not the rule ends in "=". With the rule "<100", 100 and 5 pass
                                ' and 101 produces the message.
                                If Double.Parse(number.Trim) > Double.Parse(New String(chr)) Then
                                    msg = "El número debe ser mayor que cero y menor o igual " & New String(chr)
                                    Return msg
                                End If
                            ElseIf Me.Validation.Trim.LastIndexOf(">") > -1 Then
                                Dim chr As Char()
                                If Me.Validation.Trim.LastIndexOf("=") > -1 Then
                                    chr = Me.Validation.Trim.ToCharArray(1, Me.Validation.Trim.Length - 2)
                                Else
                                    chr = Me.Validation.Trim.ToCharArray(1, Me.Validation.Trim.Length - 1)
                                End If
                                ' Mirror of the "<" case. With the rule ">10", 10 and 20 pass and
                                ' 9 produces the message. The trailing "=" only changes how many
                                ' characters are cut.
                                If Double.Parse(number.Trim) < Double.Parse(New String(chr)) Then
                                    msg = "El número debe ser mayor o igual " & New String(chr)
                                    Return msg
                                End If
                            ElseIf Me.Validation.Trim.LastIndexOf("~") > -1 Then
                                Dim chr As Char()
                                Dim NumericValueX As Double
                                ' For "10~20" the last '~' is at index 2, so characters 0 and 1
                                ' give the lower bound 10.
                                chr = Me.Validation.Trim.ToCharArray(0, Me.Validation.Trim.LastIndexOf("~"))
                                NumericValueX = Double.Parse(New String(chr))
                                If Me.Validation.Trim.LastIndexOf("=") > -1 Then
                                    ' For "10~20=" (length 6) the count is (6 - 2) - 2 = 2 from
                                    ' index 3, giving "20". For "10~20" (length 5) it is (5 - 2) -
                                    ' 1 = 2, also "20".
                                    chr = Me.Validation.Trim.ToCharArray(Me.Validation.Trim.LastIndexOf("~") + 1, (Me.Validation.Trim.Length - Me.Validation.Trim.LastIndexOf("~")) - 2)
                                Else
                                    chr = Me.Validation.Trim.ToCharArray(Me.Validation.Trim.LastIndexOf("~") + 1, (Me.Validation.Trim.Length - Me.Validation.Trim.LastIndexOf("~")) - 1)
                                End If
                                Dim NumericValueY As Double = Double.Parse(New String(chr))
                                ' With "10~20", the inputs 10 and 20 pass, while 9.5 and 21
                                ' produce the message. Only the last '~' splits the rule, so
                                ' "-5~5" reads its lower bound as -5.
                                If NumericValueX > Double.Parse(number.Trim) Or Double.Parse(number.Trim) > NumericValueY Then
                                    msg = String.Format("El valor del número debe estar entre {0} y {1}.", NumericValueX, NumericValueY)
                                    Return msg
                                End If
                            ElseIf Me.Validation.Trim.LastIndexOf(",") > -1 Then
                                Dim aValues As String() = Me.Validation.Trim.Split(","c)
                                For i As Int32 = 0 To aValues.Length - 1
                                    If aValues(i).LastIndexOf("=") > -1 Then
                                        ' An element containing '=' is matched against the value
                                        ' plus '=', so with "5=,6" the input 5 matches "5=".
                                        If number.Trim & "=" = aValues(i) Then
                                            CorrectValue = True
                                            Exit For
                                        End If
                                    Else
                                        If number.Trim = aValues(i) Then
                                            CorrectValue = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' The message lists the whole rule text.
                                If Not CorrectValue Then
                                    msg = String.Format("El valor debe ser unos de los listados en [{0}]", Me.Validation.Trim)
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' A malformed rule makes Double.Parse throw, and the error is rethrown here with
                ' an "Error:" prefix. dataIsValid callers therefore get an exception rather than a
                ' message.
                Console.WriteLine(String.Format("Error: {0}", ex.Message))
                Throw New Exception(String.Format("Error: {0}", ex.Message))
            End Try
            Return msg
        End Function
#End Region

#Region "Verificación sobre duplicación de datos"
        ''' <summary>
        ''' Returns the document number of another row whose FieldName column equals ActualData in
        ''' TableName, or 0 when there is none. Only Unique fields with non-blank data are checked.
        ''' A blank or non-numeric ActualNumDoc counts as 0, so then any match with a non-zero
        ''' number is reported. Only the first returned row is examined. This overload calls
        ''' GetSimpleQueryTable without a connection string.
        ''' </summary>
        Public Function LookforDuplicateData(ByVal ActualNumDoc As String, ByVal TableName As String, ByVal ActualData As String) As Int32
            Dim ActualNumberDocId As Int32 = 0
            Try
                Dim DataSelect As String() = {My.Resources.FLD_Doc_Num}
                If Not String.IsNullOrEmpty(TableName) Then
                    If Not ActualNumDoc Is Nothing AndAlso ActualNumDoc.Trim <> String.Empty Then
                        If IsNumeric(ActualNumDoc) Then
                            ' CInt rounds, so numeric text such as "12.6" becomes 13.
                            ActualNumberDocId = CInt(ActualNumDoc)
                        End If
                    End If
                    If Me.Unique AndAlso Not ActualData Is Nothing AndAlso ActualData.Trim <> String.Empty Then
                        ' Builds the filter FieldName='value' with single quotes in the value
                        ' doubled, so ab'c is sent as 'ab''c'. The only column selected is the one
                        ' named by FLD_Doc_Num.
                        Dim RequestTable As DataTable = Functions.GetSimpleQueryTable(DataSelect, TableName, String.Format("{0}='{1}'", Me.FieldName, ActualData.Trim.Replace("'", "''")))
                        If Not RequestTable Is Nothing AndAlso RequestTable.Rows.Count > 0 Then
                            ' A DBNull document number in the first row counts as no duplicate.
                            If Not IsDBNull(RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num)) Then
                                ' A match on the current document's own number is not a duplicate.
                                ' The comparison is late-bound against the row's Object value,
                                ' which Option Strict Off allows.
                                If ActualNumberDocId <> RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num) Then
                                    Return CInt(RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num))
                                End If
                            End If
                        End If
                    End If
                Else
                    Console.WriteLine("No se ha definido la tabla donde se verificará la duplicación de datos")
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede verificar si el dato del campo está duplicado. Error generado: {0}", ex.Message))
                Throw New Exception(String.Format("No se puede verificar si el dato del campo está duplicado. Error generado: {0}", ex.Message))
            End Try
            ' False converts to the Int32 result 0, the no-duplicate value.
            Return False
        End Function
        ''' <summary>
        ''' Same steps as LookforDuplicateData, with the query sent through ConnectionString.
        ''' </summary>
        Public Function LookforDuplicateDataExternal(ByVal ActualNumDoc As String, ByVal TableName As String, ByVal ActualData As String, ByVal ConnectionString As String) As Int32
            Dim ActualNumberDocId As Int32 = 0
            Try
                Dim DataSelect As String() = {My.Resources.FLD_Doc_Num}
                If Not String.IsNullOrEmpty(TableName) Then
                    If Not ActualNumDoc Is Nothing AndAlso ActualNumDoc.Trim <> String.Empty Then
                        If IsNumeric(ActualNumDoc) Then
                            ActualNumberDocId = CInt(ActualNumDoc)
                        End If
                    End If
                    If Me.Unique AndAlso Not ActualData Is Nothing AndAlso ActualData.Trim <> String.Empty Then
                        Dim RequestTable As DataTable = Functions.GetSimpleQueryTable(DataSelect, TableName, String.Format("{0}='{1}'", Me.FieldName, ActualData.Trim.Replace("'", "''")), ConnectionString)
                        If Not RequestTable Is Nothing AndAlso RequestTable.Rows.Count > 0 Then
                            If Not IsDBNull(RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num)) Then
                                If ActualNumberDocId <> RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num) Then
                                    Return CInt(RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num))
                                End If
                            End If
                        End If
                    End If
                Else
                    Console.WriteLine("No se ha definido la tabla donde se verificará la duplicación de datos")
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede verificar si el dato del campo está duplicado. Error generado: {0}", ex.Message))
                Throw New Exception(String.Format("No se puede verificar si el dato del campo está duplicado. Error generado: {0}", ex.Message))
            End Try
            Return False
        End Function
        ''' <summary>
        ''' Same body as LookforDuplicateDataExternal; the query runs on the given ConnectionString.
        ''' </summary>
        Public Function LookforDuplicateData(ByVal ActualNumDoc As String, ByVal TableName As String, ByVal ActualData As String, ByVal ConnectionString As String) As Int32
            Dim ActualNumberDocId As Int32 = 0
            Try
                Dim DataSelect As String() = {My.Resources.FLD_Doc_Num}
                If Not String.IsNullOrEmpty(TableName) Then
                    If Not ActualNumDoc Is Nothing AndAlso ActualNumDoc.Trim <> String.Empty Then
                        If IsNumeric(ActualNumDoc) Then
                            ActualNumberDocId = CInt(ActualNumDoc)
                        End If
                    End If
                    If Me.Unique AndAlso Not ActualData Is Nothing AndAlso ActualData.Trim <> String.Empty Then
                        Dim RequestTable As DataTable = Functions.GetSimpleQueryTable(DataSelect, TableName, String.Format("{0}='{1}'", Me.FieldName, ActualData.Trim.Replace("'", "''")), ConnectionString)
                        If Not RequestTable Is Nothing AndAlso RequestTable.Rows.Count > 0 Then
                            If Not IsDBNull(RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num)) Then
                                If ActualNumberDocId <> RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num) Then
                                    Return CInt(RequestTable.Rows(0).Item(My.Resources.FLD_Doc_Num))
                                End If
                            End If
                        End If
                    End If
                Else
                    Console.WriteLine("No se ha definido la tabla donde se verificará la duplicación de datos")
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede verificar si el dato del campo está duplicado. Error generado: {0}", ex.Message))
                Throw New Exception(String.Format("No se puede verificar si el dato del campo está duplicado. Error generado: {0}", ex.Message))
            End Try
            Return False
        End Function
#End Region

        ''' <summary>
        ''' Guarda o actualiza la información del campo
        ''' </summary>
        Public Function Save() As Int32
            ' Saves with the system connection string from the imported configuration.
            Return Save(LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
        End Function
        ''' <summary>
        ''' Guarda o actualiza la información del campo
        ''' </summary>
        ''' <param name="ConnString">Cadena de conexión específica con la que se hará la conexión</param>
        Public Function Save(ByVal ConnString As String) As Int32
            Try
                ' Validate either returns True or throws. Its exception is caught below and
                ' rethrown with the "No se puede crear el campo" prefix.
                If Validate() Then
                    ' A FieldType that matches no case leaves the Select without a Return, so the
                    ' function ends with the Int32 default 0. Insert and Update results are
                    ' returned as they come.
                    Select Case Me.FieldType
                        Case eFieldTypes.Texto.ToString.ToUpper, eFieldTypes.Fecha.ToString.ToUpper, eFieldTypes.Clave.ToString.ToUpper, My.Resources.Ltr_NoPhrase.ToUpper
                            Dim TXT_FIELD As CLS_DOC_GRL01 = Me.InitialiceDataType
                            ' Id 0 inserts; any other Id, including a negative one, updates.
                            If Me.Id = 0 Then
                                Return TXT_FIELD.Insert(ConnString)
                            Else
                                Return TXT_FIELD.Update(ConnString)
                            End If
                        ' For the Ltr_YesPhrase code, CLS_DOC_CVE02 holds the connection and saves
                        ' the CLS_TemplateFieldInfo passed to it, whereas the other two record
                        ' types save themselves.
                        Case My.Resources.Ltr_YesPhrase.ToUpper
                            Dim DATE_FIELD As New CLS_DOC_CVE02 With {.ConnectionString = ConnString}
                            Dim TYPE_FIELD As CLS_TemplateFieldInfo = Me.InitialiceDataType
                            If Me.Id = 0 Then
                                Return DATE_FIELD.Insert(TYPE_FIELD)
                            Else
                                Return DATE_FIELD.Update(TYPE_FIELD)
                            End If
                        Case eFieldTypes.Numero.ToString.ToUpper
                            Dim NUMB_FIELD As CLS_Doc_Num03 = Me.InitialiceDataType
                            If Me.Id = 0 Then
                                Return NUMB_FIELD.Insert(ConnString)
                            Else
                                Return NUMB_FIELD.Update(ConnString)
                            End If
                    End Select
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede crear el campo. Detalles: {0}", ex.Message))
                Throw New Exception(String.Format("No se puede crear el campo. Detalles: {0}", ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Builds the storage record for the current FieldType: CLS_DOC_GRL01,
        ''' CLS_TemplateFieldInfo or CLS_Doc_Num03. The result is returned As Object and converted
        ''' at run time by the typed variables in Save. An unrecognised code returns Nothing.
        ''' Booleans go back as Ltr_YesPhrase or Ltr_NoPhrase text wherever Initialize reads
        ''' phrases.
        ''' </summary>
        Friend Function InitialiceDataType() As Object
            Dim TEMP_DATA As CLS_DOC_GRL01
            Dim RESULT As Object = Nothing
            Try
                Select Case Me.FieldType
                    Case eFieldTypes.Texto.ToString.ToUpper, eFieldTypes.Fecha.ToString.ToUpper, eFieldTypes.Clave.ToString.ToUpper, My.Resources.Ltr_NoPhrase.ToUpper
                        TEMP_DATA = New CLS_DOC_GRL01
                        With TEMP_DATA
                            .C_Dato = Me.HelpId
                            .Cmp_Binding = Me.BindingField
                            .Cmp_Filtro = Me.FilterField
                            .Cmp_Padre = Me.ParentField
                            ' Only the first character of BaseField's decimal text is kept; for
                            ' example, 7 gives '7' and 0 gives '0'.
                            .CmpBase = Me.BaseField.ToString.Chars(0)
                            .Coord_X = Me.Coord_X
                            .Coord_Y = Me.Coord_Y
                            .Cve_Doc = Me.TemplateId
                            .Dato_Gen = Me.Description
                            .DefValue = Me.DefaultValue
                            .Documentacion = Me.Documentation
                            ' Reverses the F_Obs mapping in Initialize. Every text-like code of
                            ' the outer Case has a branch here, and TEXTO is written as '0'.
                            Select Case Me.FieldType.Trim.ToUpper
                                Case eFieldTypes.Texto.ToString.ToUpper
                                    .F_Obs = "0"c
                                Case eFieldTypes.Fecha.ToString.ToUpper
                                    .F_Obs = "1"c
                                Case eFieldTypes.Clave.ToString.ToUpper
                                    .F_Obs = "2"c
                                Case My.Resources.Ltr_NoPhrase.ToUpper
                                    .F_Obs = "3"c
                            End Select
                            .Field_is_Email = IIf(Me.IsEmail, 1, 0)
                            .FuncionAutomatica = IIf(Me.AutomaticSpecialFunction, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .FuncionEsp = Me.SpecialFunction
                            .HourType = Me.HourType
                            .Id_Dato01 = Me.Id
                            .Idx_Tab = Me.TabIndex
                            .Llave = IIf(Me.isKeyField, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .Longitud = Me.Length
                            .Multilinea = Me.MultiLine
                            .Multiple = IIf(Me.Multiple, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            ' Nom_Col and Nombre both take FieldName, and further down Plantilla
                            ' and Cve_Doc both take TemplateId.
                            .Nom_Col = Me.FieldName
                            .Nombre = Me.FieldName
                            .O_Dato = IIf(Me.isMandatory, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .Oculto = IIf(Me.Hide, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .Page_Index = Me.PageIndex
                            .Plantilla = Me.TemplateId
                            .Rel_Def = IIf(Me.Definitive, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .SoloLectura = IIf(Me.Read_Only, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .Tab_Bng = Me.BindingTable
                            .Tipo_Sec = Me.SectionType
                            .Unico = IIf(Me.Unique, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .ValidacionEsp = Me.SpecialValidation
                            .Width = Me.Width
                            .EnvironmentVariable = Me.EnvironmentVariable
                            .DisplayFormat = Me.DisplayFormat
                            .FunctionInParameters = Me.FunctionInParameters
                            .FunctionOutParameters = Me.FunctionOutParameters
                            .ActualizaChecka = IIf(Me.ActualizaChecka, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                        Return TEMP_DATA
                    Case My.Resources.Ltr_YesPhrase.ToUpper
                        ' Fields of this code always get the upper-cased Ltr_YesPhrase as
                        ' FieldType, and their Booleans are passed as they are.
                        Dim Fecha As New CLS_TemplateFieldInfo
                        With Fecha
                            .FieldType = My.Resources.Ltr_YesPhrase.ToUpper
                            .HelpId = Me.HelpId
                            .Description = Me.Description
                            .BindingField = Me.BindingField
                            .FilterField = Me.FilterField
                            .ParentField = Me.ParentField
                            .BaseField = Me.BaseField
                            .Coord_X = Me.Coord_X
                            .Coord_Y = Me.Coord_Y
                            .TemplateId = Me.TemplateId
                            .DefaultValue = Me.DefaultValue
                            .Documentation = Me.Documentation
                            .AutomaticSpecialFunction = Me.AutomaticSpecialFunction
                            .SpecialFunction = Me.SpecialFunction
                            .Id = Me.Id
                            .TabIndex = Me.TabIndex
                            .IsKeyField = Me.isKeyField
                            .FieldName = Me.FieldName
                            .IsMandatory = Me.isMandatory
                            .Hide = Me.Hide
                            .PageIndex = Me.PageIndex
                            .IsPassword = Me.isPassword
                            .Definitive = Me.Definitive
                            .ReadOnly = Me.Read_Only
                            .BindingTable = Me.BindingTable
                            .PasswordTable = Me.PasswordTable
                            .SectionType = Me.SectionType
                            .Unique = Me.Unique
                            .SpecialValidation = Me.SpecialValidation
                            .WebService = Me.WebService
                            .Width = Me.Width
                            .FunctionInParameters = Me.FunctionInParameters
                            .FunctionOutParameters = Me.FunctionOutParameters
                            .ActualizaChecka = Me.ActualizaChecka
                        End With
                        Return Fecha
                    ' Besides the shared columns, numeric records get Formula, Letter, LinkToBook,
                    ' UseColor, View, CalculationOrder, isTotalizable and Validation.
                    Case eFieldTypes.Numero.ToString.ToUpper
                        Dim TDATA As New CLS_Doc_Num03()
                        With TDATA
                            .C_Num = Me.HelpId
                            .Cmp_Binding = Me.BindingField
                            .Cmp_Filtro = Me.FilterField
                            .Cmp_Padre = Me.ParentField
                            .CmpBase = Me.BaseField.ToString.Chars(0)
                            .Coord_X = Me.Coord_X
                            .Coord_Y = Me.Coord_Y
                            .Cve_Doc = Me.TemplateId
                            .Dato_Num = Me.Description
                            .DefValue = Me.DefaultValue
                            .Documentacion = Me.Documentation
                            .Formula = Me.Formula
                            .FuncionAutomatica = IIf(Me.AutomaticSpecialFunction, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .FuncionEsp = Me.SpecialFunction
                            .Id_Num = Me.Id
                            .Idx_Tab = Me.TabIndex
                            .Letra = Me.Letter
                            .LinkBook = Me.LinkToBook
                            .UseColor = Me.UseColor
                            .LinkVista = Me.View
                            .Llave = IIf(Me.isKeyField, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .Nom_Col = Me.FieldName
                            .Nombre = Me.FieldName
                            .O_Num = IIf(Me.isMandatory, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .Oculto = IIf(Me.Hide, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .OrdenCalculo = Me.CalculationOrder
                            .Page_Index = Me.PageIndex
                            .Plantilla = Me.TemplateId
                            .Rel_Def = IIf(Me.Definitive, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .SoloLectura = IIf(Me.Read_Only, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                            .Tab_Bng = Me.BindingTable
                            .Tipo_Sec = Me.SectionType
                            .Totalizable = Me.isTotalizable
                            .Valida = Me.Validation
                            .ValidacionEsp = Me.SpecialValidation
                            .Width = Me.Width
                            .FunctionInParameters = Me.FunctionInParameters
                            .FunctionOutParameters = Me.FunctionOutParameters
                            .DisplayFormat = Me.DisplayFormat
                            ' Unlike in the text record, ActualizaChecka is passed here as a
                            ' Boolean rather than as phrase text.
                            .ActualizaChecka = Me.ActualizaChecka
                        End With
                        Return TDATA
                End Select
            Catch ex As Exception
                Console.WriteLine(String.Format("Se genera el siguiente error al configurar el campo: Error: {0}", ex.Message))
                Throw New Exception(String.Format("Se genera el siguiente error al configurar el campo: Error: {0}", ex.Message))
            End Try
            Return RESULT
        End Function
        ''' <summary>
        ''' Throws on the first failed rule instead of returning False. FieldName and FieldType must
        ''' be non-blank, SectionType must be set, TemplateId must be above 0, and NUMERO fields
        ''' need a Letter. Save depends on the exception for its error message.
        ''' </summary>
        Private Function Validate() As Boolean
            Dim RESULT As Boolean
            Try
                If Me.FieldName.Trim = String.Empty Then
                    Throw New Exception("El nombre del campo es obligatorio para guardar la configuración.")
                End If
                If Me.FieldType.Trim = String.Empty Then
                    Throw New Exception("El tipo de dato es obligatorio para guardar la configuración.")
                End If
                If Me.SectionType = String.Empty Then
                    Throw New Exception("El tipo de sección es obligatorio para guardar la configuración.")
                End If
                If Me.TemplateId <= 0 Then
                    Throw New Exception(My.Resources.Msg_TemplateNotDefined)
                End If
                If Me.FieldType.Trim.ToUpper = eFieldTypes.Numero.ToString.ToUpper Then
                    If Me.Letter.Trim = String.Empty Then
                        Throw New Exception("No ha indicado cuál será la letra para el campo. La letra es obligatoria para determinar si los valores de configuración serán tomados en cuenta.")
                    End If
                End If
                RESULT = True
            Catch ex As Exception
                Console.WriteLine(String.Format("No se puede validar el campo, ya que: {0}", ex.Message))
                ' The exception is logged and passed on with its type and message unchanged.
                Throw ex
            End Try
            Return RESULT
        End Function

        ''' <summary>
        ''' Deletes the stored record of the given type and id. The Ltr_YesPhrase code deletes
        ''' through CLS_DOC_CVE02 by id, while text-like and NUMERO codes first load the record by
        ''' id and then delete it. True only means FieldType was non-empty: an unknown code also
        ''' returns True, and the Delete calls' own results are not read.
        ''' </summary>
        Public Function Delete(ByVal FieldType As String, ByVal Id As Integer) As Boolean
            Dim RESULT As Boolean
            If Not String.IsNullOrEmpty(FieldType) Then
                Select Case FieldType.Trim.ToUpper
                    Case My.Resources.Ltr_YesPhrase.ToUpper
                        Dim DES_FECHA As New CLS_DOC_CVE02
                        DES_FECHA.Delete(Id)
                    Case eFieldTypes.Texto.ToString.ToUpper, eFieldTypes.Fecha.ToString.ToUpper, eFieldTypes.Clave.ToString.ToUpper, My.Resources.Ltr_NoPhrase.ToUpper
                        Dim TEXTO As New CLS_DOC_GRL01(Id)
                        TEXTO.Delete()
                    Case eFieldTypes.Numero.ToString.ToUpper
                        Dim NUM As New CLS_Doc_Num03(Id)
                        NUM.Delete()
                End Select
                RESULT = True
            End If
            Return RESULT
        End Function

#End Region

#Region "Métodos estáticos"
        ''' <summary>
        ''' Query by example. Each property of Field that differs from a freshly constructed
        ''' instance is copied into three search prototypes, one per storage type and named by that
        ''' type's columns. Each type's FindBy then runs once, and results are wrapped in the order
        ''' text, Ltr_YesPhrase, numeric. A property left at its default cannot act as a criterion.
        ''' A Field of Nothing returns Nothing.
        ''' </summary>
        Public Shared Function FindBy(ByVal [Field] As CLS_Template_Fields) As CLS_Template_Field_Collection
            Try
                If Not [Field] Is Nothing Then
                    Dim ExamineField As New CLS_Template_Fields, BackupField As CLS_Template_Fields
                    Dim SearchField As New CLS_DOC_GRL01
                    Dim DateField As New CLS_TemplateFieldInfo, NumberField As New CLS_Doc_Num03
                    ' BackupField refers to the same object as Field, and nothing here changes it.
                    BackupField = [Field]
                    ' Booleans go into the prototypes in each type's own form: phrase text for the
                    ' text and numeric records, a Boolean for CLS_TemplateFieldInfo.
                    If Not BackupField.AutomaticSpecialFunction = ExamineField.AutomaticSpecialFunction Then
                        With SearchField
                            .FuncionAutomatica = IIf(BackupField.AutomaticSpecialFunction, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                        With DateField
                            .AutomaticSpecialFunction = BackupField.AutomaticSpecialFunction
                        End With
                        With NumberField
                            .FuncionAutomatica = IIf(BackupField.AutomaticSpecialFunction, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                    End If
                    ' BaseField is compared in full, but the text and numeric prototypes store
                    ' only its first character.
                    If Not BackupField.BaseField = ExamineField.BaseField Then
                        With SearchField
                            .CmpBase = BackupField.BaseField.ToString.Chars(0)
                        End With
                        With DateField
                            .BaseField = BackupField.BaseField
                        End With
                        With NumberField
                            .CmpBase = BackupField.BaseField.ToString.Chars(0)
                        End With
                    End If
                    If Not BackupField.BindingField.Trim.ToUpper = ExamineField.BindingField.Trim.ToUpper Then
                        With SearchField
                            .Cmp_Binding = BackupField.BindingField
                        End With
                        With DateField
                            .BindingField = BackupField.BindingField
                        End With
                        With NumberField
                            .Cmp_Binding = BackupField.BindingField
                        End With
                    End If
                    If Not BackupField.BindingTable = ExamineField.BindingTable Then
                        With SearchField
                            .Tab_Bng = BackupField.BindingTable
                        End With
                        With DateField
                            .BindingTable = BackupField.BindingTable
                        End With
                        With NumberField
                            .Tab_Bng = BackupField.BindingTable
                        End With
                    End If
                    If Not BackupField.Definitive = ExamineField.Definitive Then
                        With SearchField
                            .Rel_Def = IIf(BackupField.Definitive, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                        With DateField
                            .Definitive = BackupField.Definitive
                        End With
                        With NumberField
                            .Rel_Def = IIf(BackupField.Definitive, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                    End If
                    If Not BackupField.Description.Trim.ToUpper = ExamineField.Description.Trim.ToUpper Then
                        With SearchField
                            .Dato_Gen = BackupField.Description
                        End With
                        With DateField
                            .Description = BackupField.Description
                        End With
                        With NumberField
                            .Dato_Num = BackupField.Description
                        End With
                    End If
                    If Not BackupField.FieldName.Trim.ToUpper = ExamineField.FieldName.Trim.ToUpper Then
                        With SearchField
                            .Nombre = BackupField.FieldName
                        End With
                        With DateField
                            .FieldName = BackupField.FieldName
                        End With
                        With NumberField
                            .Nombre = BackupField.FieldName
                        End With
                    End If
                    If Not BackupField.HelpId = ExamineField.HelpId Then
                        With SearchField
                            .C_Dato = BackupField.HelpId
                        End With
                        With DateField
                            .HelpId = BackupField.HelpId
                        End With
                        With NumberField
                            .C_Num = BackupField.HelpId
                        End With
                    End If
                    If Not BackupField.Hide = ExamineField.Hide Then
                        With SearchField
                            .Oculto = IIf(BackupField.Hide, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                        With DateField
                            .Hide = BackupField.Hide
                        End With
                        With NumberField
                            .Oculto = IIf(BackupField.Hide, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                    End If
                    If Not BackupField.Id = ExamineField.Id Then
                        With SearchField
                            .Id_Dato01 = BackupField.Id
                        End With
                        With DateField
                            .Id = BackupField.Id
                        End With
                        With NumberField
                            .Id_Num = BackupField.Id
                        End With
                    End If
                    ' IsEmail and MultiLine exist only on the text record, so they narrow only the
                    ' text search.
                    If Not BackupField.IsEmail = ExamineField.IsEmail Then
                        With SearchField
                            .Field_is_Email = IIf(BackupField.IsEmail, 1, 0)
                        End With
                    End If
                    If Not BackupField.isKeyField = ExamineField.isKeyField Then
                        With SearchField
                            .Llave = IIf(BackupField.isKeyField, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                        With DateField
                            .IsKeyField = BackupField.isKeyField
                        End With
                        With NumberField
                            .Llave = IIf(BackupField.isKeyField, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                    End If
                    If Not BackupField.isMandatory = ExamineField.isMandatory Then
                        With SearchField
                            .O_Dato = IIf(BackupField.isMandatory, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                        With DateField
                            .IsMandatory = BackupField.isMandatory
                        End With
                        With NumberField
                            .O_Num = IIf(BackupField.isMandatory, My.Resources.Ltr_YesPhrase, My.Resources.Ltr_NoPhrase)
                        End With
                    End If
                    ' isTotalizable and Letter exist only on the numeric record, so they narrow
                    ' only the numeric search.
                    If Not BackupField.isTotalizable = ExamineField.isTotalizable Then
                        With NumberField
                            .Totalizable = BackupField.isTotalizable
                        End With
                    End If
                    If Not BackupField.Letter = ExamineField.Letter Then
                        With NumberField
                            .Letra = BackupField.Letter
                        End With
                    End If
                    If Not BackupField.MultiLine = ExamineField.MultiLine Then
                        With SearchField
                            .Multilinea = BackupField.MultiLine
                        End With
                    End If
                    If Not BackupField.PageIndex = ExamineField.PageIndex Then
                        With SearchField
                            .Page_Index = BackupField.PageIndex
                        End With
                        With DateField
                            .PageIndex = BackupField.PageIndex
                        End With
                        With NumberField
                            .Page_Index = BackupField.PageIndex
                        End With
                    End If
                    ' Example: if TemplateId 12 is Field's only non-default value, the text and
                    ' numeric prototypes get Cve_Doc = 12, the date prototype gets TemplateId =
                    ' 12, and nothing else is set.
                    If Not BackupField.TemplateId = ExamineField.TemplateId Then
                        With SearchField
                            .Cve_Doc = BackupField.TemplateId
                        End With
                        With DateField
                            .TemplateId = BackupField.TemplateId
                        End With
                        With NumberField
                            .Cve_Doc = BackupField.TemplateId
                        End With
                    End If
                    ' The text and numeric searches are shared functions that return arrays. The
                    ' date search runs on a new CLS_DOC_CVE02 instance and returns a List.
                    Dim GetElements As New CLS_Template_Field_Collection
                    Dim STR_DATA As CLS_DOC_GRL01()
                    Dim DTE_DATA As List(Of CLS_TemplateFieldInfo)
                    Dim NB3_DATA As CLS_Doc_Num03()
                    STR_DATA = CLS_DOC_GRL01.FindBy(SearchField)
                    DTE_DATA = New CLS_DOC_CVE02().FindBy(DateField)
                    NB3_DATA = CLS_Doc_Num03.FindBy(NumberField)
                    If Not STR_DATA Is Nothing AndAlso STR_DATA.Length > 0 Then
                        For Each txtCMP As CLS_DOC_GRL01 In STR_DATA
                            ' Each result passes through a copy constructor, so the Initialize
                            ' mapping rules apply; numeric results, for example, get Length 50.
                            GetElements.Add(New CLS_Template_Fields(txtCMP))
                        Next
                    End If
                    If Not DTE_DATA Is Nothing AndAlso DTE_DATA.Count > 0 Then
                        For Each dte As CLS_TemplateFieldInfo In DTE_DATA
                            GetElements.Add(New CLS_Template_Fields(dte))
                        Next
                    End If
                    If Not NB3_DATA Is Nothing AndAlso NB3_DATA.Length > 0 Then
                        For Each nBR As CLS_Doc_Num03 In NB3_DATA
                            GetElements.Add(New CLS_Template_Fields(nBR))
                        Next
                    End If
                    Return GetElements
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("Se genera el siguiente error al buscar los campos que fueron configurados en esta plantilla: Error: {0}", ex.Message))
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Turns a zero-based counter into a column letter. Counters 0 to 25 give A to Z, and
        ''' larger values give two letters: the first from Counter \ 26 and the second from Counter
        ''' Mod 26.
        ''' </summary>
        Public Shared Function GetLetter(Counter As Int16) As String
            Dim LetterResult As String
            Try
                If Counter >= 0 AndAlso Counter <= 25 Then
                    ' &H41 is the character code of 'A', so 0 gives "A" and 25 gives "Z".
                    LetterResult = Chr(&H41 + Counter)
                Else
                    Dim Repeated As UShort
                    ' Example: 27 gives Repeated 1 and rest 1, so Chr(&H41) & Chr(&H42) = "AB"; 52
                    ' gives "BA", and 701 gives "ZZ", the last pair made only of letters. A
                    ' negative Counter lands here and fails a conversion to UShort, which the
                    ' Catch wraps.
                    Repeated = Counter \ 26
                    Dim rest As UShort
                    rest = (Counter Mod 26)
                    LetterResult = Chr(&H40 + Repeated) & Chr(&H41 + rest)
                End If
            Catch ex As Exception
                Dim es As String
                es = String.Format("No se puede obtener la letra. Error: {0}", ex.Message)
                Console.WriteLine(es)
                Throw New Exception(es)
            End Try
            Return LetterResult
        End Function
        ''' <summary>
        ''' Builds one field per schema row, typed TEXTO, FECHA, NUMERO or the Ltr_NoPhrase code.
        ''' The column-name value serves as both Description and FieldName, and every field goes in
        ''' the 'E' section, stacked down a single column. Returns Nothing when TableStruct is
        ''' Nothing and an empty collection for a table with no rows.
        ''' </summary>
        Public Shared Function GetFieldCollection(ByVal TableStruct As DataTable) As CLS_Template_Field_Collection
            Dim RESULT As CLS_Template_Field_Collection = Nothing
            Try
                If Not TableStruct Is Nothing Then
                    Dim TMP_COLLECTION As New CLS_Template_Field_Collection
                    Dim row As DataRow
                    ' Layout starts at (5, 5) and each row moves 20 down, so rows 0, 1 and 2 sit
                    ' at Y 5, 25 and 45, with X fixed at 5.
                    Dim Coord_X As Int32 = 5
                    Dim Coord_Y As Int32 = 5
                    Dim Counter As Integer = 0
                    For Each row In TableStruct.Rows
                        Dim cfg As New CLS_Template_Fields
                        With cfg
                            .Coord_X = Coord_X
                            .Coord_Y = Coord_Y
                            .Description = row(My.Resources.FLD_Column_Name).ToString.Trim
                            .FieldName = row(My.Resources.FLD_Column_Name).ToString.Trim
                            ' DefineType matches the row's data-type text against .NET full type
                            ' names such as System.Int32, ignoring case and surrounding spaces;
                            ' any other text yields TEXTO.
                            .FieldType = DefineType(row(My.Resources.FLD_Column_Data_Type).ToString.Trim)
                            If .FieldType.Trim.ToUpper = CLS_Template_Fields.eFieldTypes.Numero.ToString.ToUpper Then
                                ' Counter advances only for numeric rows, so in a schema of text,
                                ' number, date, number the two numbers get A and B.
                                .Letter = GetLetter(Counter)
                                Counter = Counter + 1
                            End If
                            If .FieldType.Trim.ToUpper = CLS_Template_Fields.eFieldTypes.Texto.ToString.ToUpper Then
                                ' TEXTO fields take their length from the row. A DBNull or
                                ' non-numeric value makes CInt throw, which ends the whole build
                                ' through the Catch.
                                .Length = CInt(row(My.Resources.FLD_Column_Length))
                            Else
                                .Length = 50
                            End If
                            .SectionType = "E"c
                        End With
                        TMP_COLLECTION.Add(cfg)
                        Coord_Y = Coord_Y + 20
                    Next
                    RESULT = TMP_COLLECTION
                End If
            Catch ex As Exception
                Dim es As String = String.Format("No es posible obtener la estructura de los campos de la tabla: Error: {0}", ex.Message)
                Console.WriteLine(es)
                Throw New Exception(es)
            End Try
            Return RESULT
        End Function
        ''' <summary>
        ''' Maps a single DataColumn the same way as GetFieldCollection but sets no coordinates;
        ''' Encabezado gives section 'E' and any other section gives 'D'. LetterIndex is ByVal, so
        ''' the caller does not see its increment and must pass the next index itself for each
        ''' numeric column.
        ''' </summary>
        Public Shared Function GetFieldConfiguration(ByVal Column As DataColumn, ByVal Section As Mod_Enums.eSectionType, ByVal LetterIndex As Int32) As CLS_Template_Fields
            Dim RESULT As CLS_Template_Fields
            Try
                Dim cfg As New CLS_Template_Fields
                With cfg
                    .Description = Column.ColumnName.Trim
                    .FieldName = Column.ColumnName.Trim
                    .FieldType = DefineType(Column.DataType.ToString.Trim)
                    If .FieldType.Trim.ToUpper = CLS_Template_Fields.eFieldTypes.Numero.ToString.ToUpper Then
                        .Letter = GetLetter(LetterIndex)
                        LetterIndex += 1
                    End If
                    If .FieldType.Trim.ToUpper = CLS_Template_Fields.eFieldTypes.Texto.ToString.ToUpper Then
                        ' DataColumn.MaxLength is -1 when no limit was set, and that value is
                        ' copied as it is.
                        .Length = Column.MaxLength
                    Else
                        .Length = 50
                    End If
                    If Section = Mod_Enums.eSectionType.Encabezado Then
                        .SectionType = "E"c
                    Else
                        .SectionType = "D"c
                    End If
                End With
                RESULT = cfg
            Catch ex As Exception
                Dim es As String = String.Format("No es posible obtener la estructura de los campos de la tabla: Error: {0}", ex.Message)
                Console.WriteLine(es)
                Throw New Exception(es)
            End Try
            Return RESULT
        End Function
        ''' <summary>
        ''' Loads the template's fields with the system connection string. An exception from the
        ''' inner overload is wrapped a second time, so its message carries the prefix twice.
        ''' </summary>
        Public Shared Function GetFields(ByVal TemplateId As Int32) As List(Of CLS_Template_Fields)
            Try
                Return GetFields(LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, TemplateId)
            Catch ex As Exception
                Dim es As String = String.Format("No se puede obtener los campos de esta plantilla. Error: {0}", ex.Message)
                Console.WriteLine(es)
                Throw New Exception(es)
            End Try
        End Function
        ''' <summary>
        ''' Copies the collection from CLS_Template_Field_Collection.getTemplateFields into a List.
        ''' The result is never Nothing; it is simply empty when nothing was found.
        ''' </summary>
        Public Shared Function GetFields(ConnectionString As String, ByVal TemplateId As Int32) As List(Of CLS_Template_Fields)
            Try
                Dim Collection As CLS_Template_Field_Collection = CLS_Template_Field_Collection.getTemplateFields(ConnectionString, TemplateId)
                Dim cols As New List(Of CLS_Template_Fields)
                If Not Collection Is Nothing Then
                    If Collection.Count > 0 Then
                        For Each column As CLS_Template_Fields In Collection
                            cols.Add(column)
                        Next
                    End If
                End If
                Return cols
            Catch ex As Exception
                Dim es As String = String.Format("No se puede obtener los campos de esta plantilla. Error: {0}", ex.Message)
                Console.WriteLine(es)
                Throw New Exception(es)
            End Try
        End Function
        ''' <summary>
        ''' Copies the same way as the connection-string overload, filtered by SectionType through
        ''' the matching getTemplateFields overload, which receives no connection string.
        ''' </summary>
        Public Shared Function GetFields(ByVal TemplateId As Int32, ByVal SectionType As String) As List(Of CLS_Template_Fields)
            Try
                Dim Collection As CLS_Template_Field_Collection = CLS_Template_Field_Collection.getTemplateFields(TemplateId, SectionType)
                Dim cols As New List(Of CLS_Template_Fields)
                If Not Collection Is Nothing Then
                    If Collection.Count > 0 Then
                        For Each column As CLS_Template_Fields In Collection
                            cols.Add(column)
                        Next
                    End If
                End If
                Return cols
            Catch ex As Exception
                Dim es As String = String.Format("No se puede obtener los campos de esta plantilla. Error: {0}", ex.Message)
                Console.WriteLine(es)
                Throw New Exception(es)
            End Try
        End Function

        ''' <summary>
        ''' Maps a .NET type name, such as System.Decimal, to a FieldType code. Matching uses the
        ''' full name after Trim and ToUpper, so a short name such as Int32 or a database type name
        ''' falls to TEXTO. Nothing as input throws on Trim, and the error is wrapped.
        ''' </summary>
        Private Shared Function DefineType(ByVal type As String) As String
            Dim Typ As String = CLS_Template_Fields.eFieldTypes.Texto.ToString.ToUpper
            Try
                Select Case type.Trim.ToUpper
                    Case GetType(DateTime).ToString.Trim.ToUpper
                        Typ = CLS_Template_Fields.eFieldTypes.Fecha.ToString.ToUpper
                    ' Select Case stops at the first match, so System.Boolean always takes this
                    ' branch.
                    Case GetType(Boolean).ToString.Trim.ToUpper
                        Typ = My.Resources.Ltr_NoPhrase.ToUpper
                    ' Integer and Int32 name the same type, as do UInteger and UInt32, so each
                    ' pair yields one name. System.Byte and System.SByte are not listed and become
                    ' TEXTO.
                    Case GetType(Decimal).ToString.Trim.ToUpper, GetType(Double).ToString.Trim.ToUpper, GetType(Short).ToString.Trim.ToUpper, GetType(Integer).ToString.Trim.ToUpper, _
                         GetType(Long).ToString.Trim.ToUpper, GetType(Int32).ToString.Trim.ToUpper, GetType(Single).ToString.Trim.ToUpper, GetType(UShort).ToString.Trim.ToUpper, GetType(UInteger).ToString.Trim.ToUpper, _
                         GetType(ULong).ToString.Trim.ToUpper, GetType(UInt32).ToString.Trim.ToUpper, GetType(Boolean).ToString.Trim.ToUpper
                        Typ = CLS_Template_Fields.eFieldTypes.Numero.ToString.ToUpper
                    Case Else
                        Typ = CLS_Template_Fields.eFieldTypes.Texto.ToString.ToUpper
                End Select
            Catch ex As Exception
                Dim msg As String = String.Format("No se puede definir el tipo de campo. Error: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
            Return Typ
        End Function
#End Region

    End Class
End Namespace
