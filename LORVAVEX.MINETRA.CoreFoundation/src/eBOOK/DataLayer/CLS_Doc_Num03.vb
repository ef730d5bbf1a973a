Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer
    ''' <summary>
    ''' Holds one row of BK_3_TMPL_NUM as private fields behind plain properties, together with
    ''' members inherited from CLS_BaseTemplateField such as m_Cve_Doc, m_Tipo_Sec, m_Nombre,
    ''' m_DefValue, m_DisplayFormat and m_EnvironmentVariable. Rows come in through Load, either by
    ''' id or from a DataRow. They go out as SQL text that GetInsertScript and the GetUpdateScript
    ''' overloads assemble by concatenation, and that Insert, Update and Delete run through
    ''' SqlHelper. The shared FindBy and SimpleHelp_FindBy methods use an instance as a search
    ''' template: every property that differs from a freshly constructed instance becomes a query
    ''' condition.
    ''' </summary>
    Public Class CLS_Doc_Num03
        Inherits CLS_BaseTemplateField

#Region "Atributos"

        ''' <summary>
        ''' Key of the row. GetUpdateScript() and Delete match ID_NUMERO against it, and Update
        ''' returns it when the batch reports no identity. GetInsertScript leaves it out of the
        ''' inserted values. Zero is the unset value, so FindBy only filters on it when it is
        ''' nonzero.
        ''' </summary>
        Private _id_Num As Integer

        ''' <summary>
        ''' Backs the Dato_Num property and is written to the DATO_NUM column. Load trims it, and
        ''' because DBNull.ToString yields String.Empty, a database null becomes an empty string.
        ''' </summary>
        Private _dato_Name As String = String.Empty

        ''' <summary>
        ''' Integer behind C_Num. It is the first property FindBy inspects, so when it is nonzero it
        ''' always opens the criteria with the first-condition segment By.p(-715059687).
        ''' </summary>
        Private _c_Num As Integer

        ''' <summary>
        ''' Single-character flag behind O_Num, starting as the character 0. A new instance carries
        ''' '0'c, so FindBy never filters on that value. Load only replaces it when the column text
        ''' is not blank.
        ''' </summary>
        Private _o_Num As Char = "0"c

        ''' <summary>
        ''' Horizontal position held as a Short. Load converts it with CShort, so a stored value
        ''' outside -32768 to 32767, such as 40000, makes the conversion throw, and Load reports
        ''' that through its own wrapped exception.
        ''' </summary>
        Private _coord_X As Short

        ''' <summary>
        ''' Vertical counterpart of _coord_X, with the same Short range and the same zero default
        ''' that FindBy treats as no filter.
        ''' </summary>
        Private _coord_Y As Short

        ''' <summary>
        ''' Tab index held as a Short. Besides the full Load, it is the only null-guarded column
        ''' SimpleHelp_FindBy copies, and it stays 0 when that column is null.
        ''' </summary>
        Private _idx_Tab As Short

        ''' <summary>
        ''' Starts at 112, so a new instance is inserted with width 112 unless the caller changes
        ''' it. FindBy cannot search for 112, because that equals the default it compares against.
        ''' </summary>
        Private _width As Short = 112

        ''' <summary>
        ''' Written as NOM_COL. The three- and four-argument GetUpdateScript overloads do not match
        ''' rows on this field; they compare UPPER(NOM_COL) with their FieldName argument instead.
        ''' </summary>
        Private _nom_Col As String = String.Empty

        ''' <summary>
        ''' Behind Valida and the VALIDA column. An empty string is both the default and the value
        ''' FindBy treats as no filter.
        ''' </summary>
        Private _validacion As String = String.Empty

        ''' <summary>
        ''' Behind Cmp_Padre and the CMP_PADRE column. Empty means no filter in FindBy, and
        ''' WithEscapedText doubles its single quotes before it goes into the criteria.
        ''' </summary>
        Private _cmp_Padre As String = String.Empty

        ''' <summary>
        ''' Behind Cmp_Filtro and CMP_FILTRO. It is handled like _cmp_Padre: EscapeLiteral prepares
        ''' it for searches and ModFunciones.sqlEscape prepares it for writes.
        ''' </summary>
        Private _cmp_Filtro As String = String.Empty

        ''' <summary>
        ''' Template number written as PLANTILLA. The TemplateId parameter of the GetUpdateScript
        ''' overloads selects rows independently of this field, while their SET list still writes
        ''' this field's value.
        ''' </summary>
        Private _plantilla As Integer

        ''' <summary>
        ''' Behind Cmp_Binding. The scripts write it to a column spelled CMP_BNG, so a search of the
        ''' scripts by column name has to use that spelling.
        ''' </summary>
        Private _cmp_Bind As String = String.Empty

        ''' <summary>
        ''' Key flag kept as a string with default "0". Load keeps "0" when the column is blank.
        ''' FindBy compares trimmed upper-case text, so " 0 " also counts as unset.
        ''' </summary>
        Private _llave As String = "0"

        ''' <summary>
        ''' Integer behind Tab_Bng. Every script and every FindBy criterion appends it unquoted.
        ''' </summary>
        Private _tabBng As Integer

        ''' <summary>
        ''' Hidden flag stored as a string that defaults to "0". Load overwrites it only with
        ''' non-blank column text.
        ''' </summary>
        Private _oculto As String = "0"

        ''' <summary>
        ''' Defaults to True. GetInsertScript writes it as "1" or "0", but none of the
        ''' GetUpdateScript SET lists carries a column for it, so Update leaves the stored value as
        ''' it was. Load sets it to True only when the trimmed, upper-cased column text equals
        ''' By.p(-715039081); any other text gives False, and a null keeps the True default.
        ''' </summary>
        Private _actualizaChecka As Boolean = True

        ''' <summary>
        ''' Formula text written to FORMULA. Writes escape it with sqlEscape and searches escape it
        ''' with EscapeLiteral.
        ''' </summary>
        Private _formula As String = String.Empty

        ''' <summary>
        ''' Letter text written to LETRA, loaded trimmed, and compared case-insensitively in
        ''' searches.
        ''' </summary>
        Private _letra As String = String.Empty

        ''' <summary>
        ''' Calculation order written to ORD_CALC. In FindBy criteria its number is followed by
        ''' By.p(-715118893), as the text values are.
        ''' </summary>
        Private _ord_Calc As Integer

        ''' <summary>
        ''' Read-only flag held as a string with default "0". Loads and searches treat it the same
        ''' way as _oculto.
        ''' </summary>
        Private _soloLectura As String = "0"

        ''' <summary>
        ''' Character flag behind CmpBase, with default '0'c. Load takes the first character of
        ''' non-blank column text, so "12" becomes '1'c.
        ''' </summary>
        Private _cmpBase As Char = "0"c

        ''' <summary>
        ''' Character flag behind Rel_Def, with the same '0'c default and the same first-character
        ''' loading rule as _cmpBase.
        ''' </summary>
        Private _relDef As Char = "0"c

        ''' <summary>
        ''' Documentation text behind Documentacion. In the update scripts it follows the
        ''' By.p(-715051251) segment that comes after DESCRIPCION.
        ''' </summary>
        Private _doc As String = String.Empty

        ''' <summary>
        ''' Special-validation text behind ValidacionEsp, written to VALIDAESP.
        ''' </summary>
        Private _validaEsp As String = String.Empty

        ''' <summary>
        ''' Special-function text behind FuncionEsp, written to FUNCIONESP.
        ''' </summary>
        Private _funcionEsp As String = String.Empty

        ''' <summary>
        ''' Value behind FuncionAutomatica, with default "0". Load keeps that default when the
        ''' column is blank.
        ''' </summary>
        Private _funcionAuto As String = "0"

        ''' <summary>
        ''' Integer link written to LINKVISTA. Zero means no filter in FindBy.
        ''' </summary>
        Private _linkVista As Integer


        ''' <summary>
        ''' Page index written to PAGE_INDEX. Load leaves it at 0 when the column is null.
        ''' </summary>
        Private _pageIndex As Integer

        ''' <summary>
        ''' Written as 1 or 0 through IIf and read back with CBool, so any nonzero stored number
        ''' loads as True.
        ''' </summary>
        Private _Totalizable As Boolean = False ' Inicializa en normal

        ''' <summary>
        ''' Integer link written to LINKBOOK. Zero means no filter in FindBy.
        ''' </summary>
        Private _linkBook As Integer

        ''' <summary>
        ''' Flag behind UseColor, written to COLORBOOK as "1" or "0". False is the default, so
        ''' FindBy filters on it only when it is True.
        ''' </summary>
        Private _color As Boolean

#End Region

#Region "Propiedades"

        ''' <summary>
        ''' Every constructor sets this to CONFIG.SystemConnectionString. Insert(), Update(), Delete
        ''' and Load(IdNum) read it, so reassigning it redirects later calls. New(Id_Num03) loads
        ''' before a caller can change it, and objects built by the FindBy methods also start with
        ''' the system connection.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' Plain accessor with no validation. Setting it before Update() or Delete() chooses which
        ''' ID_NUMERO row those calls touch.
        ''' </summary>
        Public Property Id_Num As Integer
            Get
                Return _id_Num
            End Get
            Set(value As Integer)
                _id_Num = value
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes _dato_Name; the property and field names differ but hold the same
        ''' value.
        ''' </summary>
        Public Property Dato_Num As String
            Get
                Return _dato_Name

            End Get
            Set(value As String)
                _dato_Name = value
            End Set
        End Property

        ''' <summary>
        ''' Accepts any integer. The value reaches the SQL text as its plain decimal form, for
        ''' example -3 becomes -3.
        ''' </summary>
        Public Property C_Num As Integer
            Get
                Return _c_Num

            End Get
            Set(value As Integer)
                _c_Num = value

            End Set
        End Property

        ''' <summary>
        ''' Accepts any character. The scripts append it as the bare character, with no quotes
        ''' around it.
        ''' </summary>
        Public Property O_Num As Char
            Get
                Return _o_Num

            End Get
            Set(value As Char)
                _o_Num = value

            End Set
        End Property

        Public Property Coord_X As Short
            Get
                Return _coord_X

            End Get
            Set(value As Short)
                _coord_X = value

            End Set
        End Property

        Public Property Coord_Y As Short
            Get
                Return _coord_Y

            End Get
            Set(value As Short)
                _coord_Y = value

            End Set
        End Property

        Public Property Idx_Tab As Short
            Get
                Return _idx_Tab

            End Get
            Set(value As Short)
                _idx_Tab = value

            End Set
        End Property

        ''' <summary>
        ''' Setting this to 112 makes it indistinguishable from unset when the instance is used as a
        ''' FindBy template.
        ''' </summary>
        Public Property Width As Short
            Get
                Return _width

            End Get
            Set(value As Short)
                _width = value

            End Set
        End Property

        ''' <summary>
        ''' Load trims this value. FindBy compares the trimmed text with the default but places the
        ''' untrimmed value in the criteria.
        ''' </summary>
        Public Property Nom_Col As String
            Get
                Return _nom_Col

            End Get
            Set(value As String)
                _nom_Col = value

            End Set
        End Property

        ''' <summary>
        ''' Exposes _validacion under a shorter name, written to VALIDA.
        ''' </summary>
        Public Property Valida As String
            Get
                Return _validacion

            End Get
            Set(value As String)
                _validacion = value

            End Set
        End Property

        Public Property Cmp_Padre As String
            Get
                Return _cmp_Padre

            End Get
            Set(value As String)
                _cmp_Padre = value

            End Set
        End Property

        Public Property Cmp_Filtro As String
            Get
                Return _cmp_Filtro

            End Get
            Set(value As String)
                _cmp_Filtro = value

            End Set
        End Property

        Public Property Plantilla As Integer
            Get
                Return _plantilla

            End Get
            Set(value As Integer)
                _plantilla = value

            End Set
        End Property

        ''' <summary>
        ''' Exposes _cmp_Bind, which the scripts write to CMP_BNG.
        ''' </summary>
        Public Property Cmp_Binding As String
            Get
                Return _cmp_Bind

            End Get
            Set(value As String)
                _cmp_Bind = value

            End Set
        End Property

        Public Property Llave As String
            Get
                Return _llave

            End Get
            Set(value As String)
                _llave = value

            End Set
        End Property

        Public Property Tab_Bng As Integer
            Get
                Return _tabBng

            End Get
            Set(value As Integer)
                _tabBng = value

            End Set
        End Property

        Public Property Oculto As String
            Get
                Return _oculto

            End Get
            Set(value As String)
                _oculto = value

            End Set
        End Property

        ''' <summary>
        ''' Only GetInsertScript and Load touch the backing field; the update scripts do not include
        ''' it.
        ''' </summary>
        Public Property ActualizaChecka As Boolean
            Get
                Return _actualizaChecka

            End Get
            Set(value As Boolean)
                _actualizaChecka = value

            End Set
        End Property

        Public Property Formula As String
            Get
                Return _formula

            End Get
            Set(value As String)
                _formula = value

            End Set
        End Property

        Public Property Letra As String
            Get
                Return _letra

            End Get
            Set(value As String)
                _letra = value

            End Set
        End Property

        ''' <summary>
        ''' Exposes _ord_Calc, written to ORD_CALC.
        ''' </summary>
        Public Property OrdenCalculo As Integer
            Get
                Return _ord_Calc

            End Get
            Set(value As Integer)
                _ord_Calc = value

            End Set
        End Property

        Public Property SoloLectura As String
            Get
                Return _soloLectura

            End Get
            Set(value As String)
                _soloLectura = value

            End Set
        End Property

        Public Property CmpBase As Char
            Get
                Return _cmpBase

            End Get
            Set(value As Char)
                _cmpBase = value

            End Set
        End Property

        Public Property Rel_Def As Char
            Get
                Return _relDef

            End Get
            Set(value As Char)
                _relDef = value

            End Set
        End Property

        ''' <summary>
        ''' Exposes _doc.
        ''' </summary>
        Public Property Documentacion As String
            Get
                Return _doc

            End Get
            Set(value As String)
                _doc = value

            End Set
        End Property

        Public Property ValidacionEsp As String
            Get
                Return _validaEsp

            End Get
            Set(value As String)
                _validaEsp = value

            End Set
        End Property

        Public Property FuncionEsp As String
            Get
                Return _funcionEsp

            End Get
            Set(value As String)
                _funcionEsp = value

            End Set
        End Property

        ''' <summary>
        ''' Exposes _funcionAuto, a string that defaults to "0".
        ''' </summary>
        Public Property FuncionAutomatica As String
            Get
                Return _funcionAuto

            End Get
            Set(value As String)
                _funcionAuto = value

            End Set
        End Property

        Public Property LinkBook As Integer
            Get
                Return _linkBook

            End Get
            Set(value As Integer)
                _linkBook = value

            End Set
        End Property

        ''' <summary>
        ''' Exposes _color. The scripts turn it into "1" or "0" for COLORBOOK.
        ''' </summary>
        Public Property UseColor As Boolean
            Get
                Return _color

            End Get
            Set(value As Boolean)
                _color = value

            End Set
        End Property

        Public Property LinkVista As Integer
            Get
                Return _linkVista

            End Get
            Set(value As Integer)
                _linkVista = value

            End Set
        End Property

        Public Property Page_Index As Integer
            Get
                Return _pageIndex

            End Get
            Set(value As Integer)
                _pageIndex = value

            End Set
        End Property


        ''' <summary>
        ''' Plain accessor for _Totalizable. GetInsertScript and the update scripts render it with
        ''' IIf as 1 or 0.
        ''' </summary>
        Public Property Totalizable As Boolean
            Get
                Return _Totalizable
            End Get
            Set(value As Boolean)
                _Totalizable = value
            End Set
        End Property


#End Region


#Region "Metodos Generador"

        ''' <summary>
        ''' Script de Insert
        ''' </summary>
        ''' <returns>Sentencia de insercion</returns>
        ''' <remarks>Generado</remarks>
        Protected Friend Overridable Function GetInsertScript() As String
            ' The values are concatenated in a fixed positional order. Adding or moving a field
            ' means keeping this sequence aligned with the insert's columns; the GetUpdateScript
            ' lists name each column and can be used to check the pairing.
            Try
                ' Text fields go through ModFunciones.sqlEscape. Integers, shorts and the char
                ' flags _o_Num, _cmpBase, _relDef and m_Tipo_Sec are appended as plain text.
                ' Booleans become 1 or 0 through IIf, so UseColor True and Totalizable False add
                ' "1" and "0". Unlike the update scripts, this list reads the EnvironmentVariable
                ' property instead of m_EnvironmentVariable and includes ActualizaChecka. It does
                ' not include _id_Num.
                Return By.p(-715057520) _
                        & m_Cve_Doc & ",  " _
                        & ModFunciones.sqlEscape(_dato_Name) & ",  " _
                        & _c_Num & ",  " _
                        & _o_Num & ", " _
                        & _coord_X & ",  " _
                        & _coord_Y & ",  " _
                        & m_Tipo_Sec & ", " _
                        & _idx_Tab & ", " _
                        & _width & ", " _
                        & ModFunciones.sqlEscape(_nom_Col) & "," _
                        & ModFunciones.sqlEscape(_validacion) & "," _
                        & ModFunciones.sqlEscape(_cmp_Padre) & "," _
                        & ModFunciones.sqlEscape(_cmp_Filtro) & "," _
                        & _plantilla & "," _
                        & ModFunciones.sqlEscape(_cmp_Bind) & "," _
                        & ModFunciones.sqlEscape(_llave) & "," _
                        & _tabBng & "," _
                        & ModFunciones.sqlEscape(_oculto) & "," _
                        & ModFunciones.sqlEscape(_formula) & "," _
                        & ModFunciones.sqlEscape(_letra) & "," _
                        & _ord_Calc & "," _
                        & ModFunciones.sqlEscape(_soloLectura) & "," _
                        & _cmpBase & "," _
                        & _relDef & "," _
                        & ModFunciones.sqlEscape(m_Nombre) & "," _
                        & ModFunciones.sqlEscape(_doc) & "," _
                        & ModFunciones.sqlEscape(_validaEsp) & "," _
                        & ModFunciones.sqlEscape(_funcionEsp) & "," _
                        & ModFunciones.sqlEscape(_funcionAuto) & "," _
                        & _linkBook & "," _
                        & IIf(_color = True, "1", "0") & "," _
                        & _linkVista & "," _
                        & ModFunciones.sqlEscape(CStr(m_DefValue)) & "," _
                        & _pageIndex & "," _
                        & IIf(_Totalizable, 1, 0) & "," _
                        & EnvironmentVariable & "," _
                        & ModFunciones.sqlEscape(m_DisplayFormat) & "," _
                        & IIf(_actualizaChecka = True, "1", "0") & "," _
                        & ModFunciones.sqlEscape(FunctionInParameters) & "," _
                        & ModFunciones.sqlEscape(FunctionOutParameters) & ")"
            Catch ex As Exception
                ' Echoes the failure to the console, then throws a new Exception whose message
                ' starts with the method name. Only ex.Message is kept, so the original type and
                ' stack trace do not reach the caller.
                Dim err As String = String.Format("Error en Funcion GetInsertScript {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function

        ''' <summary>
        ''' Metodo de Insert
        ''' </summary>
        ''' <returns>Id Creado</returns>
        ''' <remarks>Generado</remarks>
        Public Function Insert() As Integer
            ' Delegates to the overload below with the instance's ConnectionString, which the
            ' constructors set to the system connection.
            Return Insert(Me.ConnectionString)
        End Function

        ''' <summary>
        ''' Metodo de Insert
        ''' </summary>
        ''' <returns>Id Creado</returns>
        ''' <remarks>Generado</remarks>
        Public Function Insert(ConnString As String) As Int32
            Try
                ' String.Format takes By.p(-715046500) as the format, with GetInsertScript() as
                ' argument 0 and By.p(-715060366) as argument 1. The result runs as a scalar
                ' query, and CInt converts the returned value. A Nothing result becomes 0 under
                ' CInt, while a DBNull result makes it throw, which the catch rewraps. The
                ' returned number is not stored into _id_Num.
                Return CInt(SqlHelper.ExecuteScalar(String.Format(By.p(-715046500), GetInsertScript(), By.p(-715060366)), ConnString))
            Catch ex As Exception
                ' A failure raised inside GetInsertScript arrives already wrapped and is wrapped
                ' again here, so the message reads "Error en Funcion Insert Error en Funcion
                ' GetInsertScript ...".
                Dim err As String = String.Format("Error en Funcion Insert {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function


        ''' <summary>
        ''' Builds the update for the row identified by _id_Num; this is the script Update runs.
        ''' Unlike the template-based overloads, its second run of By.p segments carries no
        ''' m_DisplayFormat value.
        ''' </summary>
        Public Function GetUpdateScript() As String
            Try
                ' The SET list names each column of BK_3_TMPL_NUM explicitly and selects the row
                ' with ID_NUMERO = _id_Num, so an instance whose _id_Num is still 0 targets
                ' ID_NUMERO 0. After the WHERE, the expression continues with a second run of By.p
                ' segments interleaved with the same field values, ending with _id_Num. A change
                ' to how a field is rendered therefore has to be made in both runs.
                Return "UPDATE BK_3_TMPL_NUM SET  CVE_DOC = " _
                        & m_Cve_Doc & " , DATO_NUM = " _
                        & ModFunciones.sqlEscape(_dato_Name) & " , C_NUM = " _
                        & _c_Num & " , O_NUM = " _
                        & _o_Num & " , COORD_X = " _
                        & _coord_X & " , COORD_Y = " _
                        & _coord_Y & " , TIPO_SEC = " _
                        & m_Tipo_Sec & " , IDX_TAB = " _
                        & _idx_Tab & " , WIDTH = " _
                        & _width & ", NOM_COL = " _
                        & ModFunciones.sqlEscape(_nom_Col) & " , VALIDA = " _
                        & ModFunciones.sqlEscape(_validacion) & " , CMP_PADRE = " _
                        & ModFunciones.sqlEscape(_cmp_Padre) & " , CMP_FILTRO = " _
                        & ModFunciones.sqlEscape(_cmp_Filtro) & " , PLANTILLA = " _
                        & _plantilla & " , CMP_BNG = " _
                        & ModFunciones.sqlEscape(_cmp_Bind) & " , LLAVE = " _
                        & ModFunciones.sqlEscape(_llave) & " , TAB_BNG = " _
                        & _tabBng & " , OCULTO = " _
                        & ModFunciones.sqlEscape(_oculto) & " , FORMULA = " _
                        & ModFunciones.sqlEscape(_formula) & " , LETRA = " _
                        & ModFunciones.sqlEscape(_letra) & " , ORD_CALC = " _
                        & _ord_Calc & " , SOLOLECTURA = " _
                        & ModFunciones.sqlEscape(_soloLectura) & " , CMPBASE = " _
                        & _cmpBase & " , RELDEF = " _
                        & _relDef & " , DESCRIPCION = " _
                        & ModFunciones.sqlEscape(m_Nombre) & By.p(-715051251) _
                        & ModFunciones.sqlEscape(_doc) & " , VALIDAESP = " _
                        & ModFunciones.sqlEscape(_validaEsp) & " , FUNCIONESP = " _
                        & ModFunciones.sqlEscape(_funcionEsp) & " , FUNCIONAUTO = " _
                        & ModFunciones.sqlEscape(_funcionAuto) & " , LINKBOOK = " _
                        & _linkBook & " , COLORBOOK = " _
                        & IIf(_color = True, "1", "0") & " , LINKVISTA = " _
                        & _linkVista & " , DEFVALUE = " _
                        & ModFunciones.sqlEscape(CStr(m_DefValue)) & " , PAGE_INDEX = " _
                        & _pageIndex & " , TOTALIZABLE = " _
                        & IIf(_Totalizable, 1, 0) & " , ENV_VARIABLE = " _
                        & m_EnvironmentVariable & " , DISPLAYFORMAT = " _
                        & ModFunciones.sqlEscape(m_DisplayFormat) & " , FUNCIONINPARAMETERS = " _
                        & ModFunciones.sqlEscape(FunctionInParameters) & " , FUNCIONOUTPARAMETERS = " _
                        & ModFunciones.sqlEscape(FunctionOutParameters) & " WHERE  ID_NUMERO = " _
                        & Me._id_Num & By.p(-715039659) & By.p(-715074510) _
                        & By.p(-715060542) & ModFunciones.sqlEscape(_dato_Name) _
                        & By.p(-715060556) & _c_Num _
                        & By.p(-715060602) & ModFunciones.sqlEscape(_validacion) _
                        & By.p(-715060589) & ModFunciones.sqlEscape(_cmp_Padre) _
                        & By.p(-715054750) & ModFunciones.sqlEscape(_cmp_Filtro) _
                        & By.p(-715054726) & ModFunciones.sqlEscape(_cmp_Bind) _
                        & By.p(-715054755) & ModFunciones.sqlEscape(_llave) _
                        & By.p(-715054802) & _tabBng _
                        & By.p(-715059864) & ModFunciones.sqlEscape(_formula) _
                        & By.p(-715059900) & _ord_Calc _
                        & By.p(-715059873) & _relDef _
                        & By.p(-715054673) & ModFunciones.sqlEscape(_doc) _
                        & By.p(-715054719) & ModFunciones.sqlEscape(_validaEsp) _
                        & By.p(-715054694) & ModFunciones.sqlEscape(_funcionEsp) _
                        & By.p(-715054990) & ModFunciones.sqlEscape(_funcionAuto) _
                        & By.p(-715059928) & _linkBook _
                        & By.p(-715059961) & If(_color, 1, 0) _
                        & By.p(-715059949) & _linkVista _
                        & By.p(-715055163) & ModFunciones.sqlEscape(FunctionInParameters) _
                        & " , FUNCIONOUTPARAMETERS = " & ModFunciones.sqlEscape(FunctionOutParameters) _
                        & By.p(-715055021) & ModFunciones.sqlEscape(m_Nombre) _
                        & By.p(-715055062) & m_Tipo_Sec _
                        & By.p(-715059730) & Me._id_Num _
                        & By.p(-715055584) & By.p(-715074510)
            Catch ex As Exception
                ' Wraps the failure the same way as the other methods, so a caller's catch sees
                ' only the prefixed message.
                Dim err As String = String.Format("Error en Funcion GetUpdateScript {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function


        ''' <summary>
        ''' Metodo de extencion para actulaizar los valores
        ''' </summary>
        ''' <param name="TemplateId">Recibe la clave de la plantilla</param>
        ''' <param name="SectionType">Recibo el tipo de seccion libro,sumario o checka</param>
        ''' <param name="FieldName">Recibe el nombre del campo o control</param>
        ''' <returns>Resultado de script que se utiliza para actualizar del control desde la vista preliminar</returns>
        Public Function GetUpdateScript(ByVal TemplateId As Int32, ByVal SectionType As String, ByVal FieldName As String) As String
            Try


                ' SectionType and FieldName must both be non-empty. A null or empty value in
                ' either one skips the Return and reaches the Throw below.
                If Not String.IsNullOrEmpty(SectionType) AndAlso Not String.IsNullOrEmpty(FieldName) Then
                    ' The SET part mirrors the ID-based overload. Rows are selected by PLANTILLA =
                    ' TemplateId, by TIPO_SEC equal to the quoted SectionType, and by
                    ' UPPER(NOM_COL) equal to FieldName, so every matching row is updated. Single
                    ' quotes in both arguments are doubled first: a FieldName of O'X becomes
                    ' 'O''X'. FieldName is not upper-cased, so a lower-case name matches only
                    ' under a case-insensitive collation. The trailing By.p run repeats these
                    ' conditions and adds EscapeLiteral(m_DisplayFormat).
                    Return "UPDATE BK_3_TMPL_NUM SET  CVE_DOC = " _
                            & m_Cve_Doc & " , DATO_NUM = " _
                            & ModFunciones.sqlEscape(_dato_Name) & " , C_NUM = " _
                            & _c_Num & " , O_NUM = " _
                            & _o_Num & " , COORD_X = " _
                            & _coord_X & " , COORD_Y = " _
                            & _coord_Y & " , TIPO_SEC = " _
                            & m_Tipo_Sec & " , IDX_TAB = " _
                            & _idx_Tab & " , WIDTH = " _
                            & _width & ", NOM_COL = " _
                            & ModFunciones.sqlEscape(_nom_Col) & " , VALIDA = " _
                            & ModFunciones.sqlEscape(_validacion) & " , CMP_PADRE = " _
                            & ModFunciones.sqlEscape(_cmp_Padre) & " , CMP_FILTRO = " _
                            & ModFunciones.sqlEscape(_cmp_Filtro) & " , PLANTILLA = " _
                            & _plantilla & " , CMP_BNG = " _
                            & ModFunciones.sqlEscape(_cmp_Bind) & " , LLAVE = " _
                            & ModFunciones.sqlEscape(_llave) & " , TAB_BNG = " _
                            & _tabBng & " , OCULTO = " _
                            & ModFunciones.sqlEscape(_oculto) & " , FORMULA = " _
                            & ModFunciones.sqlEscape(_formula) & " , LETRA = " _
                            & ModFunciones.sqlEscape(_letra) & " , ORD_CALC = " _
                            & _ord_Calc & " , SOLOLECTURA = " _
                            & ModFunciones.sqlEscape(_soloLectura) & " , CMPBASE = " _
                            & _cmpBase & " , RELDEF = " _
                            & _relDef & " , DESCRIPCION = " _
                            & ModFunciones.sqlEscape(m_Nombre) & By.p(-715051251) _
                            & ModFunciones.sqlEscape(_doc) & " , VALIDAESP = " _
                            & ModFunciones.sqlEscape(_validaEsp) & " , FUNCIONESP = " _
                            & ModFunciones.sqlEscape(_funcionEsp) & " , FUNCIONAUTO = " _
                            & ModFunciones.sqlEscape(_funcionAuto) & " , LINKBOOK = " _
                            & _linkBook & " , COLORBOOK = " _
                            & IIf(_color = True, "1", "0") & " , LINKVISTA = " _
                            & _linkVista & " , DEFVALUE = " _
                            & ModFunciones.sqlEscape(CStr(m_DefValue)) & " , PAGE_INDEX = " _
                            & _pageIndex & " , TOTALIZABLE = " _
                            & IIf(_Totalizable, 1, 0) & " , ENV_VARIABLE = " _
                            & m_EnvironmentVariable & " , DISPLAYFORMAT = " _
                            & ModFunciones.sqlEscape(m_DisplayFormat) & " , FUNCIONINPARAMETERS = " _
                            & ModFunciones.sqlEscape(FunctionInParameters) & " , FUNCIONOUTPARAMETERS = " _
                            & ModFunciones.sqlEscape(FunctionOutParameters) & " where PLANTILLA = " _
                            & TemplateId & " AND TIPO_SEC = '" _
                            & SectionType.Replace("'", "''") & "'  AND UPPER (NOM_COL) = '" _
                            & FieldName.Replace("'", "''") & "'" & By.p(-715074510) _
                            & By.p(-715060542) & ModFunciones.sqlEscape(_dato_Name) _
                            & By.p(-715060556) & _c_Num _
                            & By.p(-715060602) & ModFunciones.sqlEscape(_validacion) _
                            & By.p(-715060589) & ModFunciones.sqlEscape(_cmp_Padre) _
                            & By.p(-715054750) & ModFunciones.sqlEscape(_cmp_Filtro) _
                            & By.p(-715054726) & ModFunciones.sqlEscape(_cmp_Bind) _
                            & By.p(-715054755) & ModFunciones.sqlEscape(_llave) _
                            & By.p(-715054802) & _tabBng _
                            & By.p(-715059864) & ModFunciones.sqlEscape(_formula) _
                            & By.p(-715059900) & _ord_Calc _
                            & By.p(-715059873) & _relDef _
                            & By.p(-715054673) & ModFunciones.sqlEscape(_doc) _
                            & By.p(-715054719) & ModFunciones.sqlEscape(_validaEsp) _
                            & By.p(-715054694) & ModFunciones.sqlEscape(_funcionEsp) _
                            & By.p(-715054990) & ModFunciones.sqlEscape(_funcionAuto) _
                            & By.p(-715059928) & _linkBook _
                            & By.p(-715059961) & If(_color, 1, 0) _
                            & By.p(-715059949) & _linkVista _
                            & By.p(-715060138) & EscapeLiteral(m_DisplayFormat) _
                            & By.p(-715060183) & ModFunciones.sqlEscape(FunctionInParameters) _
                            & " , FUNCIONOUTPARAMETERS = " & ModFunciones.sqlEscape(FunctionOutParameters) _
                            & By.p(-715055021) & ModFunciones.sqlEscape(m_Nombre) _
                            & By.p(-715055062) & m_Tipo_Sec _
                            & By.p(-715060204) & TemplateId _
                            & " AND TIPO_SEC = '" & SectionType.Replace("'", "''") _
                            & "'  AND UPPER (NOM_COL) = '" & FieldName.Replace("'", "''") _
                            & By.p(-715058854) & By.p(-715074510)
                End If
                ' Thrown inside the Try, so the catch below rewraps it. The caller receives "Error
                ' en Funcion GetUpdateScript Se debe especificar el Tipo De Seccion Y El Nombre
                ' del Control".
                Throw New Exception("Se debe especificar el Tipo De Seccion Y El Nombre del Control")
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion GetUpdateScript {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function
        ''' <summary>
        ''' Builds the same template-based update as the three-argument overload. The text differs
        ''' only in the By.p segments that follow each FieldName match, where By.p(-715118893) and
        ''' By.p(-715054213) are added. The SET values and the other conditions are identical.
        ''' </summary>
        Public Function GetUpdateScript(ByVal TemplateId As Int32, ByVal SectionType As String, ByVal FieldName As String, ByVal byCheckaModule As Boolean) As String
            Try


                ' Same guard as the three-argument overload. Both strings must be non-empty,
                ' otherwise the exception below is raised and rewrapped.
                If Not String.IsNullOrEmpty(SectionType) AndAlso Not String.IsNullOrEmpty(FieldName) Then
                    ' Quote doubling on SectionType and FieldName and the UPPER(NOM_COL)
                    ' comparison behave as in the three-argument overload. When a column is added,
                    ' both overloads and the ID-based one need the same change.
                    Return "UPDATE BK_3_TMPL_NUM SET  CVE_DOC = " _
                            & m_Cve_Doc & " , DATO_NUM = " _
                            & ModFunciones.sqlEscape(_dato_Name) & " , C_NUM = " _
                            & _c_Num & " , O_NUM = " _
                            & _o_Num & " , COORD_X = " _
                            & _coord_X & " , COORD_Y = " _
                            & _coord_Y & " , TIPO_SEC = " _
                            & m_Tipo_Sec & " , IDX_TAB = " _
                            & _idx_Tab & " , WIDTH = " _
                            & _width & ", NOM_COL = " _
                            & ModFunciones.sqlEscape(_nom_Col) & " , VALIDA = " _
                            & ModFunciones.sqlEscape(_validacion) & " , CMP_PADRE = " _
                            & ModFunciones.sqlEscape(_cmp_Padre) & " , CMP_FILTRO = " _
                            & ModFunciones.sqlEscape(_cmp_Filtro) & " , PLANTILLA = " _
                            & _plantilla & " , CMP_BNG = " _
                            & ModFunciones.sqlEscape(_cmp_Bind) & " , LLAVE = " _
                            & ModFunciones.sqlEscape(_llave) & " , TAB_BNG = " _
                            & _tabBng & " , OCULTO = " _
                            & ModFunciones.sqlEscape(_oculto) & " , FORMULA = " _
                            & ModFunciones.sqlEscape(_formula) & " , LETRA = " _
                            & ModFunciones.sqlEscape(_letra) & " , ORD_CALC = " _
                            & _ord_Calc & " , SOLOLECTURA = " _
                            & ModFunciones.sqlEscape(_soloLectura) & " , CMPBASE = " _
                            & _cmpBase & " , RELDEF = " _
                            & _relDef & " , DESCRIPCION = " _
                            & ModFunciones.sqlEscape(m_Nombre) & By.p(-715051251) _
                            & ModFunciones.sqlEscape(_doc) & " , VALIDAESP = " _
                            & ModFunciones.sqlEscape(_validaEsp) & " , FUNCIONESP = " _
                            & ModFunciones.sqlEscape(_funcionEsp) & " , FUNCIONAUTO = " _
                            & ModFunciones.sqlEscape(_funcionAuto) & " , LINKBOOK = " _
                            & _linkBook & " , COLORBOOK = " _
                            & IIf(_color = True, "1", "0") & " , LINKVISTA = " _
                            & _linkVista & " , DEFVALUE = " _
                            & ModFunciones.sqlEscape(CStr(m_DefValue)) & " , PAGE_INDEX = " _
                            & _pageIndex & " , TOTALIZABLE = " _
                            & IIf(_Totalizable, 1, 0) & " , ENV_VARIABLE = " _
                            & m_EnvironmentVariable & " , DISPLAYFORMAT = " _
                            & ModFunciones.sqlEscape(m_DisplayFormat) & " , FUNCIONINPARAMETERS = " _
                            & ModFunciones.sqlEscape(FunctionInParameters) & " , FUNCIONOUTPARAMETERS = " _
                            & ModFunciones.sqlEscape(FunctionOutParameters) & " where PLANTILLA = " _
                            & TemplateId & " AND TIPO_SEC = '" _
                            & SectionType.Replace("'", "''") & "'  AND UPPER (NOM_COL) = '" _
                            & FieldName.Replace("'", "''") & By.p(-715118893) _
                            & By.p(-715054213) _
                            & By.p(-715039659) & By.p(-715074510) _
                            & By.p(-715060542) & ModFunciones.sqlEscape(_dato_Name) _
                            & By.p(-715060556) & _c_Num _
                            & By.p(-715060602) & ModFunciones.sqlEscape(_validacion) _
                            & By.p(-715060589) & ModFunciones.sqlEscape(_cmp_Padre) _
                            & By.p(-715054750) & ModFunciones.sqlEscape(_cmp_Filtro) _
                            & By.p(-715054726) & ModFunciones.sqlEscape(_cmp_Bind) _
                            & By.p(-715054755) & ModFunciones.sqlEscape(_llave) _
                            & By.p(-715054802) & _tabBng _
                            & By.p(-715059864) & ModFunciones.sqlEscape(_formula) _
                            & By.p(-715059900) & _ord_Calc _
                            & By.p(-715059873) & _relDef _
                            & By.p(-715054673) & ModFunciones.sqlEscape(_doc) _
                            & By.p(-715054719) & ModFunciones.sqlEscape(_validaEsp) _
                            & By.p(-715054694) & ModFunciones.sqlEscape(_funcionEsp) _
                            & By.p(-715054990) & ModFunciones.sqlEscape(_funcionAuto) _
                            & By.p(-715059928) & _linkBook _
                            & By.p(-715059961) & If(_color, 1, 0) _
                            & By.p(-715059949) & _linkVista _
                            & By.p(-715060138) & EscapeLiteral(m_DisplayFormat) _
                            & By.p(-715060183) & ModFunciones.sqlEscape(FunctionInParameters) _
                            & " , FUNCIONOUTPARAMETERS = " & ModFunciones.sqlEscape(FunctionOutParameters) _
                            & By.p(-715055021) & ModFunciones.sqlEscape(m_Nombre) _
                            & By.p(-715055062) & m_Tipo_Sec _
                            & By.p(-715060204) & TemplateId _
                            & " AND TIPO_SEC = '" & SectionType.Replace("'", "''") _
                            & "'  AND UPPER (NOM_COL) = '" & FieldName.Replace("'", "''") _
                            & By.p(-715118893) & By.p(-715054213) _
                            & By.p(-715055584) & By.p(-715074510)
                End If
                ' The catch below rewraps this exactly like its counterpart in the three-argument
                ' overload.
                Throw New Exception("Se debe especificar el Tipo De Seccion Y El Nombre del Control")
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion GetUpdateScript {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function


        ''' <summary>
        ''' Runs the ID-based script on the instance's ConnectionString.
        ''' </summary>
        Public Function Update() As Integer
            Return Update(Me.ConnectionString)
        End Function

        Public Function Update(ConnString As String) As Int32
            Try
                ' Appends a SELECT of SCOPE_IDENTITY() cast to int, so the batch yields one
                ' scalar. SCOPE_IDENTITY() reports a value only when a statement in the same batch
                ' and scope inserted a row; otherwise it is NULL.
                Dim result As Object = SqlHelper.ExecuteScalar(GetUpdateScript() & ";SELECT CAST(scope_identity() AS int)", ConnString)
                ' A Nothing or DBNull result falls back to the current _id_Num, so after a plain
                ' update the caller gets the existing id. A numeric result is returned instead,
                ' but _id_Num itself is left unchanged.
                Return If(result Is Nothing OrElse IsDBNull(result), Me._id_Num, CInt(result))
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion Update {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function


        ''' <summary>
        ''' Metodo de Delete
        ''' </summary>
        ''' <remarks>Generado</remarks>
        Public Function Delete() As Int32
            Try
                ' Deletes by ID_NUMERO = _id_Num on the instance's ConnectionString; no overload
                ' takes a connection string. If the scalar comes back as Nothing, CInt turns it
                ' into 0, so the return value is not a count of removed rows.
                Return CInt(SqlHelper.ExecuteScalar(String.Format("DELETE FROM BK_3_TMPL_NUM WHERE  ID_NUMERO = {0}", Me._id_Num), ConnectionString))
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion Delete {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try

        End Function

        ''' <summary>
        ''' Metodo de cargado
        ''' </summary>
        ''' <param name="IdNum"></param>
        ''' <remarks>Generado</remarks>
        Private Sub Load(IdNum As Integer)
            Try

                ' Concatenates By.p(-715059432) with the id and runs the query on
                ' ConnectionString. When this is called from the constructor, ConnectionString is
                ' always the system connection string.
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Concat(By.p(-715059432), IdNum), ConnectionString)
                If dt IsNot Nothing Then
                    ' An empty result leaves every field at its constructor default and raises no
                    ' error, so New(Id_Num03) with an unknown id yields a blank instance whose
                    ' Id_Num stays 0.
                    If dt.Rows.Count > 0 Then
                        ' Only the first row is used; any further rows are ignored.
                        Load(dt.Rows(0))
                    End If
                End If
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion Load {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try

        End Sub

        ''' <summary>
        ''' Metodo de cargado mediante registro de datos
        ''' </summary>
        ''' <param name="Row"></param>
        ''' <remarks>Generado</remarks>
        Private Sub Load(Row As DataRow)
            Try
                ' A Nothing row reaches the Else branch, which throws By.p(-715059072); the catch
                ' then rewraps it.
                If Row IsNot Nothing Then
                    ' Numeric columns are converted only when they are not DBNull, so a null keeps
                    ' whatever the field already holds, which on a fresh instance is the
                    ' constructor default. Every column this method reads must exist in the row,
                    ' even if null, or Row.Item throws and the whole load fails.
                    If Not IsDBNull(Row.Item(By.p(-715059285))) Then Me._id_Num = CInt(Row.Item(By.p(-715059285)))
                    ' Sets the inherited m_Cve_Doc, which every script writes as CVE_DOC.
                    If Not IsDBNull(Row.Item(By.p(-715033583))) Then m_Cve_Doc = CInt(Row.Item(By.p(-715033583)))
                    ' Text columns are read with ToString.Trim and no null check; a DBNull becomes
                    ' an empty string.
                    _dato_Name = Row.Item(By.p(-715059266)).ToString.Trim
                    If Not IsDBNull(Row.Item(By.p(-715059313))) Then _c_Num = CInt(Row.Item(By.p(-715059313)))
                    ' Char flags are taken only from non-blank text, and CChar keeps just the
                    ' first character: "AB" loads as 'A'c, while a blank or null column keeps
                    ' '0'c.
                    If Row.Item(By.p(-715059309)).ToString.Trim <> String.Empty Then _o_Num = CChar(Row.Item(By.p(-715059309)).ToString.Trim)
                    ' CShort throws for values outside the Short range, and that failure aborts
                    ' the load through the catch.
                    If Not IsDBNull(Row.Item(By.p(-715054345))) Then _coord_X = CShort(Row.Item(By.p(-715054345)))
                    If Not IsDBNull(Row.Item(By.p(-715054395))) Then _coord_Y = CShort(Row.Item(By.p(-715054395)))
                    ' Read without a blank check; CChar keeps the first character of the trimmed
                    ' text.
                    m_Tipo_Sec = CChar(Row.Item(By.p(-715054389)).ToString.Trim)
                    If Not IsDBNull(Row.Item(By.p(-715054376))) Then _idx_Tab = CShort(Row.Item(By.p(-715054376)))
                    ' A null width keeps the default 112.
                    If Not IsDBNull(Row.Item(By.p(-715054418))) Then _width = CShort(Row.Item(By.p(-715054418)))
                    ' Stored trimmed, so a name saved with trailing spaces loads without them, and
                    ' a later update writes the trimmed form back.
                    _nom_Col = Row.Item(By.p(-715058970)).ToString.Trim
                    _validacion = Row.Item(By.p(-715059609)).ToString.Trim
                    _cmp_Padre = Row.Item(By.p(-715054414)).ToString.Trim
                    _cmp_Filtro = Row.Item(By.p(-715054462)).ToString.Trim
                    If Not IsDBNull(Row.Item(By.p(-715058956))) Then _plantilla = CInt(Row.Item(By.p(-715058956)))
                    _cmp_Bind = Row.Item(By.p(-715054435)).ToString.Trim
                    ' Overwritten only by non-blank text; otherwise it keeps "0".
                    If Row.Item(By.p(-715053713)).ToString.Trim <> String.Empty Then _llave = Row.Item(By.p(-715053713)).ToString.Trim
                    If Not IsDBNull(Row.Item(By.p(-715053709))) Then _tabBng = CInt(Row.Item(By.p(-715053709)))
                    If Row.Item(By.p(-715053738)).ToString.Trim <> String.Empty Then _oculto = Row.Item(By.p(-715053738)).ToString.Trim
                    ' The column text is trimmed and upper-cased before the comparison, so stored
                    ' text that differs only in case or surrounding spaces gives the same result.
                    If Not IsDBNull(Row.Item(By.p(-715053787))) Then _actualizaChecka = (Row.Item(By.p(-715053787)).ToString.Trim.ToUpper = By.p(-715039081))
                    ' The inherited m_Unico follows the same first-character rule as the other
                    ' char flags.
                    If Row.Item(By.p(-715053796)).ToString.Trim <> String.Empty Then m_Unico = CChar(Row.Item(By.p(-715053796)).ToString.Trim)
                    _formula = Row.Item(By.p(-715059606)).ToString.Trim
                    _letra = Row.Item(By.p(-715059592)).ToString.Trim
                    If Not IsDBNull(Row.Item(By.p(-715059636))) Then _ord_Calc = CInt(Row.Item(By.p(-715059636)))
                    If Row.Item(By.p(-715053600)).ToString.Trim <> String.Empty Then _soloLectura = Row.Item(By.p(-715053600)).ToString.Trim
                    If Row.Item(By.p(-715053582)).ToString.Trim <> String.Empty Then _cmpBase = CChar(Row.Item(By.p(-715053582)).ToString.Trim)
                    If Row.Item(By.p(-715053632)).ToString.Trim <> String.Empty Then _relDef = CChar(Row.Item(By.p(-715053632)).ToString.Trim)
                    ' The inherited m_Nombre, which the scripts write back as DESCRIPCION.
                    m_Nombre = Row.Item(By.p(-715126337)).ToString.Trim
                    _doc = Row.Item(By.p(-715053610)).ToString.Trim
                    _validaEsp = Row.Item(By.p(-715053662)).ToString.Trim
                    _funcionEsp = Row.Item(By.p(-715053634)).ToString.Trim
                    ' Blank text keeps the "0" default.
                    If Row.Item(By.p(-715053687)).ToString.Trim <> String.Empty Then _funcionAuto = Row.Item(By.p(-715053687)).ToString.Trim
                    If Not IsDBNull(Row.Item(By.p(-715059623))) Then _linkBook = CInt(Row.Item(By.p(-715059623)))
                    ' CBool accepts a bit or numeric column: 0 gives False and any other number
                    ' gives True.
                    If Not IsDBNull(Row.Item(By.p(-715059666))) Then _color = CBool(Row.Item(By.p(-715059666)))
                    If Not IsDBNull(Row.Item(By.p(-715059649))) Then _linkVista = CInt(Row.Item(By.p(-715059649)))
                    ' m_DefValue becomes the trimmed text, or an empty string for a null column,
                    ' the same value the constructor sets.
                    m_DefValue = Row.Item(By.p(-715053983)).ToString.Trim
                    If Not IsDBNull(Row.Item(By.p(-715053962))) Then _pageIndex = CInt(Row.Item(By.p(-715053962)))
                    If Not IsDBNull(Row.Item(By.p(-715059697))) Then _Totalizable = CBool(Row.Item(By.p(-715059697)))
                    ' The inherited m_EnvironmentVariable, which the update scripts append
                    ' unquoted.
                    If Not IsDBNull(Row.Item(By.p(-715049907))) Then m_EnvironmentVariable = CInt(Row.Item(By.p(-715049907)))
                    ' m_DisplayFormat. The template-based update overloads also append it a second
                    ' time, through EscapeLiteral.
                    m_DisplayFormat = Row.Item(By.p(-715054015)).ToString.Trim
                    ' FunctionInParameters and FunctionOutParameters are inherited members that
                    ' every script writes through sqlEscape.
                    FunctionInParameters = Row.Item(By.p(-715053987)).ToString.Trim
                    FunctionOutParameters = Row.Item(By.p(-715054026)).ToString.Trim
                Else
                    Throw New Exception(By.p(-715059072))
                End If
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion Load {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try

        End Sub

#End Region

#Region "Metodos Static"

        ''' <summary>
        ''' Metodo de busqueda de registros 
        ''' </summary>
        ''' <param name="Numero">Datos para busqueda</param>
        ''' <returns>Resultado de la busqueda</returns>
        ''' <remarks>Generado</remarks>
        Public Shared Function FindBy(Numero As CLS_Doc_Num03) As CLS_Doc_Num03()
            ' A fresh instance whose property values mean "not searched": any property of Numero
            ' equal to its counterpart here adds no condition.
            Dim objDefault As CLS_Doc_Num03

            ' Collects the conditions. Whether it is empty decides if the next condition uses the
            ' first-condition or the later-condition By.p segment.
            Dim Criteria As String = String.Empty
            Try
                ' A Nothing template writes By.p(-715063233) to the console and falls through to
                ' Return Nothing without querying.
                If Numero IsNot Nothing Then
                    objDefault = New CLS_Doc_Num03
                    ' Works on an escaped copy, so the caller's object keeps its original text
                    ' while single quotes in the copy's text properties are doubled.
                    Numero = WithEscapedText(Numero)
                    ' Numeric checks compare exact values. Suppose C_Num = 5 and Nom_Col =
                    ' "TOTAL". Criteria first becomes By.p(-715059687) & "5". When Nom_Col is
                    ' reached, Criteria is no longer empty, so By.p(-715058065) & "TOTAL" &
                    ' By.p(-715118893) is appended.
                    If Not Numero.C_Num = objDefault.C_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715059687), Numero.C_Num)
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715059474), Numero.C_Num)
                        End If
                    End If

                    ' Text checks compare trimmed, upper-cased values but append the untrimmed
                    ' text. "  total " differs from "" and is placed as "  total ", while "   "
                    ' matches the default and adds nothing.
                    If Not Numero.Cmp_Binding.Trim.ToUpper = objDefault.Cmp_Binding.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058390), Numero.Cmp_Binding, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058432), Numero.Cmp_Binding, By.p(-715118893))
                        End If
                    End If

                    ' Same rule as Cmp_Binding: only a non-blank Cmp_Filtro, compared without
                    ' regard to case, adds a condition.
                    If Not Numero.Cmp_Filtro.Trim.ToUpper = objDefault.Cmp_Filtro.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058203), Numero.Cmp_Filtro, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058192), Numero.Cmp_Filtro, By.p(-715118893))
                        End If
                    End If

                    ' This later-condition branch uses &= instead of String.Concat; the resulting
                    ' text has the same shape.
                    If Not Numero.Cmp_Padre.Trim.ToUpper = objDefault.Cmp_Padre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058230), Numero.Cmp_Padre, By.p(-715118893))
                        Else
                            Criteria &= By.p(-715058266) & Numero.Cmp_Padre & By.p(-715118893)

                        End If
                    End If

                    ' Char checks compare exact characters. '0'c is the default and never filters.
                    If Not Numero.CmpBase = objDefault.CmpBase Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058247) & CStr((Numero.CmpBase)) & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715058293) & CStr((Numero.CmpBase)) & By.p(-715118893)

                        End If
                    End If

                    ' A coordinate of 0 cannot be searched for, since 0 is the default.
                    If Not Numero.Coord_X = objDefault.Coord_X Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053162) & CStr((Numero.Coord_X))

                        Else
                            Criteria &= By.p(-715053471) & CStr((Numero.Coord_X))

                        End If
                    End If

                    If Not Numero.Coord_Y = objDefault.Coord_Y Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053441) & CStr((Numero.Coord_Y))

                        Else
                            Criteria &= By.p(-715053490) & CStr((Numero.Coord_Y))

                        End If
                    End If

                    ' Cve_Doc, Nombre, Tipo_Sec and DefValue are inherited properties, compared
                    ' the same way as the local ones.
                    If Not Numero.Cve_Doc = objDefault.Cve_Doc Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715032676) & CStr((Numero.Cve_Doc))

                        Else
                            Criteria &= By.p(-715032977) & CStr((Numero.Cve_Doc))

                        End If
                    End If

                    If Not Numero.Dato_Num.Trim.ToUpper = objDefault.Dato_Num.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059462) & Numero.Dato_Num & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715059497) & Numero.Dato_Num & By.p(-715118893)

                        End If
                    End If

                    ' A Nothing DefValue is skipped before ToString is called on it, so it adds no
                    ' condition.
                    If Numero.DefValue IsNot Nothing AndAlso Not Numero.DefValue.ToString.Trim.ToUpper = objDefault.DefValue.ToString.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715052781) & Numero.DefValue & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715052564) & Numero.DefValue & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.Documentacion.Trim.ToUpper = objDefault.Documentacion.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058603) & Numero.Documentacion & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715058643) & Numero.Documentacion & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.Formula.Trim.ToUpper = objDefault.Formula.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059537) & Numero.Formula & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715059527) & Numero.Formula & By.p(-715118893)

                        End If
                    End If

                    ' FuncionAutomatica defaults to "0", so a template carrying "0" adds nothing.
                    If Not Numero.FuncionAutomatica.Trim.ToUpper = objDefault.FuncionAutomatica.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058470) & Numero.FuncionAutomatica & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715058498) & Numero.FuncionAutomatica & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.FuncionEsp.Trim.ToUpper = objDefault.FuncionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058535) & Numero.FuncionEsp & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715057804) & Numero.FuncionEsp & By.p(-715118893)

                        End If
                    End If

                    ' A nonzero Id_Num narrows the search to that key, combined with any
                    ' conditions already collected.
                    If Not Numero.Id_Num = objDefault.Id_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059562) & CStr((Numero.Id_Num))

                        Else
                            Criteria &= By.p(-715062938) & CStr((Numero.Id_Num))

                        End If
                    End If

                    ' Idx_Tab of 0 matches the default and is not searched.
                    If Not Numero.Idx_Tab = objDefault.Idx_Tab Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056845) & CStr((Numero.Idx_Tab))

                        Else
                            Criteria &= By.p(-715056894) & CStr((Numero.Idx_Tab))

                        End If
                    End If

                    If Not Numero.Letra.Trim.ToUpper = objDefault.Letra.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062915) & Numero.Letra & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715062963) & Numero.Letra & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.LinkBook = objDefault.LinkBook Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062952) & CStr((Numero.LinkBook))

                        Else
                            Criteria &= By.p(-715062998) & CStr((Numero.LinkBook))

                        End If
                    End If

                    ' Booleans are rendered as 1 or 0. False is the default, so only UseColor True
                    ' is ever searched for.
                    If Not Numero.UseColor = objDefault.UseColor Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715063037) & CStr(If(Numero.UseColor, 1, 0))

                        Else
                            Criteria &= By.p(-715063011) & CStr(If(Numero.UseColor, 1, 0))

                        End If
                    End If

                    If Not Numero.LinkVista = objDefault.LinkVista Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062806) & CStr((Numero.LinkVista))

                        Else
                            Criteria &= By.p(-715062841) & CStr((Numero.LinkVista))

                        End If
                    End If

                    ' Llave defaults to "0", so a search for "0" or " 0 " adds nothing.
                    If Not Numero.Llave.Trim.ToUpper = objDefault.Llave.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057894) & Numero.Llave & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715057686) & Numero.Llave & By.p(-715118893)

                        End If
                    End If

                    ' Nom_Col is compared without regard to case but placed in the criteria
                    ' exactly as given, after escaping.
                    If Not Numero.Nom_Col.Trim.ToUpper = objDefault.Nom_Col.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057763) & Numero.Nom_Col & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715058065) & Numero.Nom_Col & By.p(-715118893)

                        End If
                    End If

                    ' Nombre comes from the base class and is escaped by WithEscapedText like the
                    ' local text properties.
                    If Not Numero.Nombre.Trim.ToUpper = objDefault.Nombre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715038597) & Numero.Nombre & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715088701) & Numero.Nombre & By.p(-715118893)

                        End If
                    End If

                    ' O_Num is followed by By.p(-715118893), as the text values are.
                    If Not Numero.O_Num = objDefault.O_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062817) & CStr((Numero.O_Num)) & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715062865) & CStr((Numero.O_Num)) & By.p(-715118893)

                        End If
                    End If

                    ' Oculto shares the "0" default rule with Llave and SoloLectura.
                    If Not Numero.Oculto.Trim.ToUpper = objDefault.Oculto.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058131) & Numero.Oculto & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715058116) & Numero.Oculto & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.OrdenCalculo = objDefault.OrdenCalculo Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062854) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715062893) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)

                        End If
                    End If

                    ' Page_Index of 0 matches the default and adds nothing.
                    If Not Numero.Page_Index = objDefault.Page_Index Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056695) & CStr((Numero.Page_Index))

                        Else
                            Criteria &= By.p(-715056731) & CStr((Numero.Page_Index))

                        End If
                    End If

                    ' A Plantilla of 0 adds no template condition.
                    If Not Numero.Plantilla = objDefault.Plantilla Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058166) & CStr((Numero.Plantilla))

                        Else
                            Criteria &= By.p(-715057945) & CStr((Numero.Plantilla))

                        End If
                    End If

                    ' Rel_Def uses the same exact-character comparison against '0'c as CmpBase.
                    If Not Numero.Rel_Def = objDefault.Rel_Def Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057921) & CStr((Numero.Rel_Def)) & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715057975) & CStr((Numero.Rel_Def)) & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.SoloLectura.Trim.ToUpper = objDefault.SoloLectura.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058010) & Numero.SoloLectura & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715057988) & Numero.SoloLectura & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.Tab_Bng = objDefault.Tab_Bng Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056708) & CStr((Numero.Tab_Bng))

                        Else
                            Criteria &= By.p(-715056753) & CStr((Numero.Tab_Bng))

                        End If
                    End If

                    ' Tipo_Sec is compared as a character and appended with CStr.
                    If Not Numero.Tipo_Sec = objDefault.Tipo_Sec Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058031) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715055585) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.Valida.Trim.ToUpper = objDefault.Valida.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715063177) & Numero.Valida & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715063226) & Numero.Valida & By.p(-715118893)

                        End If
                    End If

                    If Not Numero.ValidacionEsp.Trim.ToUpper = objDefault.ValidacionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057335) & Numero.ValidacionEsp & By.p(-715118893)

                        Else
                            Criteria &= By.p(-715057375) & Numero.ValidacionEsp & By.p(-715118893)

                        End If
                    End If

                    ' Width is compared with the 112 default, so a search for width 112 adds
                    ' nothing.
                    If Not Numero.Width = objDefault.Width Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057145) & CStr((Numero.Width))

                        Else
                            Criteria &= By.p(-715057404) & CStr((Numero.Width)) & By.p(-715118893)

                        End If
                    End If

                    ' With no condition collected, the By.p(-715122665) prefix is skipped and the
                    ' base query runs alone, returning every row it selects.
                    If Not Criteria.Trim = String.Empty Then
                        Criteria = By.p(-715122665) & Criteria
                    End If
                    ' This overload always queries CONFIG.SystemConnectionString, whatever
                    ' ConnectionString the template carries.
                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Concat(By.p(-715063204), Criteria), LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                    If dt IsNot Nothing Then
                        ' Zero rows fall through to the final Return Nothing, so callers must
                        ' check for Nothing rather than for an empty array.
                        If dt.Rows.Count > 0 Then
                            ' Starts as a zero-length array.
                            Dim toReturn(-1) As CLS_Doc_Num03
                            For Each reg As DataRow In dt.Rows
                                ' Grows the array by one slot per row. For the first row Length is
                                ' 0, so ReDim Preserve toReturn(0) makes one slot; the second row
                                ' makes two, and so on.
                                ReDim Preserve toReturn(toReturn.Length)
                                ' Each element is fully hydrated through New(Row), which runs
                                ' Load(Row) and so needs every column that method reads.
                                toReturn(toReturn.Length - 1) = New CLS_Doc_Num03(reg)
                            Next
                            Return toReturn
                        End If
                    End If
                Else
                    Console.WriteLine(By.p(-715063233))
                End If
            Catch ex As Exception
                ' Any failure while building the criteria, querying or hydrating is rewrapped with
                ' the method name.
                Dim err As String = String.Format("Error en Funcion FindBy {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
            ' Reached for a Nothing template and for an empty or missing result.
            Return Nothing
        End Function


        ''' <summary>
        ''' Metodo de busqueda de registros 
        ''' </summary>
        ''' <param name="Numero">Datos para busqueda</param>
        ''' <returns>Resultado de la busqueda</returns>
        ''' <remarks>Generado</remarks>
        Public Shared Function FindBy(Numero As CLS_Doc_Num03, ConnectionString As String) As CLS_Doc_Num03()
            ' Builds the criteria the same way as the single-argument overload, except that
            ' UseColor is not examined and the query runs on the ConnectionString parameter.
            Dim objDefault As CLS_Doc_Num03

            Dim Criteria As String = String.Empty
            Try
                If Numero IsNot Nothing Then
                    objDefault = New CLS_Doc_Num03
                    ' Escapes through a copy, as the single-argument overload does.
                    Numero = WithEscapedText(Numero)
                    If Not Numero.C_Num = objDefault.C_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715059687), Numero.C_Num)
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715059474), Numero.C_Num)
                        End If
                    End If

                    If Not Numero.Cmp_Binding.Trim.ToUpper = objDefault.Cmp_Binding.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058390), Numero.Cmp_Binding, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058432), Numero.Cmp_Binding, By.p(-715118893))
                        End If
                    End If

                    If Not Numero.Cmp_Filtro.Trim.ToUpper = objDefault.Cmp_Filtro.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058203), Numero.Cmp_Filtro, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058192), Numero.Cmp_Filtro, By.p(-715118893))
                        End If
                    End If

                    If Not Numero.Cmp_Padre.Trim.ToUpper = objDefault.Cmp_Padre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058230), Numero.Cmp_Padre, By.p(-715118893))
                        Else
                            Criteria &= By.p(-715058266) & Numero.Cmp_Padre & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.CmpBase = objDefault.CmpBase Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058247) & CStr((Numero.CmpBase)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058293) & CStr((Numero.CmpBase)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Coord_X = objDefault.Coord_X Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053162) & CStr((Numero.Coord_X))
                        Else
                            Criteria &= By.p(-715053471) & CStr((Numero.Coord_X))
                        End If
                    End If

                    If Not Numero.Coord_Y = objDefault.Coord_Y Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053441) & CStr((Numero.Coord_Y))
                        Else
                            Criteria &= By.p(-715053490) & CStr((Numero.Coord_Y))
                        End If
                    End If

                    If Not Numero.Cve_Doc = objDefault.Cve_Doc Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715032676) & CStr((Numero.Cve_Doc))
                        Else
                            Criteria &= By.p(-715032977) & CStr((Numero.Cve_Doc))
                        End If
                    End If

                    If Not Numero.Dato_Num.Trim.ToUpper = objDefault.Dato_Num.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059462) & Numero.Dato_Num & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715059497) & Numero.Dato_Num & By.p(-715118893)
                        End If
                    End If

                    If Numero.DefValue IsNot Nothing AndAlso Not Numero.DefValue.ToString.Trim.ToUpper = objDefault.DefValue.ToString.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715052781) & Numero.DefValue & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715052564) & Numero.DefValue & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Documentacion.Trim.ToUpper = objDefault.Documentacion.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058603) & Numero.Documentacion & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058643) & Numero.Documentacion & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Formula.Trim.ToUpper = objDefault.Formula.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059537) & Numero.Formula & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715059527) & Numero.Formula & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.FuncionAutomatica.Trim.ToUpper = objDefault.FuncionAutomatica.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058470) & Numero.FuncionAutomatica & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058498) & Numero.FuncionAutomatica & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.FuncionEsp.Trim.ToUpper = objDefault.FuncionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058535) & Numero.FuncionEsp & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057804) & Numero.FuncionEsp & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Id_Num = objDefault.Id_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059562) & CStr((Numero.Id_Num))
                        Else
                            Criteria &= By.p(-715062938) & CStr((Numero.Id_Num))
                        End If
                    End If

                    If Not Numero.Idx_Tab = objDefault.Idx_Tab Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056845) & CStr((Numero.Idx_Tab))
                        Else
                            Criteria &= By.p(-715056894) & CStr((Numero.Idx_Tab))
                        End If
                    End If

                    If Not Numero.Letra.Trim.ToUpper = objDefault.Letra.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062915) & Numero.Letra & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062963) & Numero.Letra & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.LinkBook = objDefault.LinkBook Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062952) & CStr((Numero.LinkBook))
                        Else
                            Criteria &= By.p(-715062998) & CStr((Numero.LinkBook))
                        End If
                    End If

                    ' No UseColor check comes before this one in this overload, so UseColor does
                    ' not narrow the results here.
                    If Not Numero.LinkVista = objDefault.LinkVista Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062806) & CStr((Numero.LinkVista))
                        Else
                            Criteria &= By.p(-715062841) & CStr((Numero.LinkVista))
                        End If
                    End If

                    If Not Numero.Llave.Trim.ToUpper = objDefault.Llave.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057894) & Numero.Llave & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057686) & Numero.Llave & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Nom_Col.Trim.ToUpper = objDefault.Nom_Col.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057763) & Numero.Nom_Col & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058065) & Numero.Nom_Col & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Nombre.Trim.ToUpper = objDefault.Nombre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715038597) & Numero.Nombre & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715088701) & Numero.Nombre & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.O_Num = objDefault.O_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062817) & CStr((Numero.O_Num)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062865) & CStr((Numero.O_Num)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Oculto.Trim.ToUpper = objDefault.Oculto.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058131) & Numero.Oculto & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058116) & Numero.Oculto & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.OrdenCalculo = objDefault.OrdenCalculo Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062854) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062893) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Page_Index = objDefault.Page_Index Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056695) & CStr((Numero.Page_Index))
                        Else
                            Criteria &= By.p(-715056731) & CStr((Numero.Page_Index))
                        End If
                    End If

                    If Not Numero.Plantilla = objDefault.Plantilla Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058166) & CStr((Numero.Plantilla))
                        Else
                            Criteria &= By.p(-715057945) & CStr((Numero.Plantilla))
                        End If
                    End If

                    If Not Numero.Rel_Def = objDefault.Rel_Def Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057921) & CStr((Numero.Rel_Def)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057975) & CStr((Numero.Rel_Def)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.SoloLectura.Trim.ToUpper = objDefault.SoloLectura.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058010) & Numero.SoloLectura & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057988) & Numero.SoloLectura & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Tab_Bng = objDefault.Tab_Bng Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056708) & CStr((Numero.Tab_Bng))
                        Else
                            Criteria &= By.p(-715056753) & CStr((Numero.Tab_Bng))
                        End If
                    End If

                    If Not Numero.Tipo_Sec = objDefault.Tipo_Sec Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058031) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715055585) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Valida.Trim.ToUpper = objDefault.Valida.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715063177) & Numero.Valida & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715063226) & Numero.Valida & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.ValidacionEsp.Trim.ToUpper = objDefault.ValidacionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057335) & Numero.ValidacionEsp & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057375) & Numero.ValidacionEsp & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Width = objDefault.Width Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057145) & CStr((Numero.Width))
                        Else
                            Criteria &= By.p(-715057404) & CStr((Numero.Width)) & By.p(-715118893)
                        End If
                    End If

                    If Not Criteria.Trim = String.Empty Then
                        Criteria = By.p(-715122665) & Criteria
                    End If
                    ' Runs on the ConnectionString argument, which inside this shared method
                    ' shadows the instance property of the same name.
                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Concat(By.p(-715063204), Criteria), ConnectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Dim toReturn(-1) As CLS_Doc_Num03
                            For Each reg As DataRow In dt.Rows
                                ReDim Preserve toReturn(toReturn.Length)
                                ' The elements are built by New(Row), whose parameterless part
                                ' sets their ConnectionString to the system connection, not to the
                                ' argument used for this query.
                                toReturn(toReturn.Length - 1) = New CLS_Doc_Num03(reg)
                            Next
                            Return toReturn
                        End If
                    End If
                Else
                    Console.WriteLine(By.p(-715063233))
                End If
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion FindBy {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
            ' Returned for a Nothing template or when no row comes back.
            Return Nothing
        End Function


        ''' <summary>
        ''' Metodo de busqueda simple de registros 
        ''' </summary>
        ''' <param name="Numero">Datos para Busqueda</param>
        ''' <returns>Resultado de la busqueda</returns>
        ''' <remarks>Generado</remarks>
        Public Shared Function SimpleHelp_FindBy(Numero As CLS_Doc_Num03) As CLS_Doc_Num03()
            ' Builds the same criteria as FindBy but runs the base query By.p(-715063112) and
            ' returns objects with only a few properties filled.
            Dim objDefault As CLS_Doc_Num03

            Dim Criteria As String = String.Empty
            Try
                If Numero IsNot Nothing Then
                    objDefault = New CLS_Doc_Num03
                    Numero = WithEscapedText(Numero)
                    If Not Numero.C_Num = objDefault.C_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715059687), Numero.C_Num)
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715059474), Numero.C_Num)
                        End If
                    End If

                    If Not Numero.Cmp_Binding.Trim.ToUpper = objDefault.Cmp_Binding.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058390), Numero.Cmp_Binding, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058432), Numero.Cmp_Binding, By.p(-715118893))
                        End If
                    End If

                    If Not Numero.Cmp_Filtro.Trim.ToUpper = objDefault.Cmp_Filtro.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058203), Numero.Cmp_Filtro, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058192), Numero.Cmp_Filtro, By.p(-715118893))
                        End If
                    End If

                    If Not Numero.Cmp_Padre.Trim.ToUpper = objDefault.Cmp_Padre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058230), Numero.Cmp_Padre, By.p(-715118893))
                        Else
                            Criteria &= By.p(-715058266) & Numero.Cmp_Padre & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.CmpBase = objDefault.CmpBase Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058247) & CStr((Numero.CmpBase)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058293) & CStr((Numero.CmpBase)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Coord_X = objDefault.Coord_X Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053162) & CStr((Numero.Coord_X))
                        Else
                            Criteria &= By.p(-715053471) & CStr((Numero.Coord_X))
                        End If
                    End If

                    If Not Numero.Coord_Y = objDefault.Coord_Y Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053441) & CStr((Numero.Coord_Y))
                        Else
                            Criteria &= By.p(-715053490) & CStr((Numero.Coord_Y))
                        End If
                    End If

                    If Not Numero.Cve_Doc = objDefault.Cve_Doc Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715032676) & CStr((Numero.Cve_Doc))
                        Else
                            Criteria &= By.p(-715032977) & CStr((Numero.Cve_Doc))
                        End If
                    End If

                    If Not Numero.Dato_Num.Trim.ToUpper = objDefault.Dato_Num.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059462) & Numero.Dato_Num & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715059497) & Numero.Dato_Num & By.p(-715118893)
                        End If
                    End If

                    ' Calls Trim on DefValue directly rather than through ToString.
                    If Numero.DefValue IsNot Nothing AndAlso Numero.DefValue.Trim.ToUpper <> objDefault.DefValue.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715052781) & Numero.DefValue & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715052564) & Numero.DefValue & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Documentacion.Trim.ToUpper = objDefault.Documentacion.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058603) & Numero.Documentacion & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058643) & Numero.Documentacion & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Formula.Trim.ToUpper = objDefault.Formula.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059537) & Numero.Formula & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715059527) & Numero.Formula & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.FuncionAutomatica.Trim.ToUpper = objDefault.FuncionAutomatica.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058470) & Numero.FuncionAutomatica & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058498) & Numero.FuncionAutomatica & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.FuncionEsp.Trim.ToUpper = objDefault.FuncionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058535) & Numero.FuncionEsp & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057804) & Numero.FuncionEsp & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Id_Num = objDefault.Id_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059562) & CStr((Numero.Id_Num))
                        Else
                            Criteria &= By.p(-715062938) & CStr((Numero.Id_Num))
                        End If
                    End If

                    If Not Numero.Idx_Tab = objDefault.Idx_Tab Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056845) & CStr((Numero.Idx_Tab))
                        Else
                            Criteria &= By.p(-715056894) & CStr((Numero.Idx_Tab))
                        End If
                    End If

                    If Not Numero.Letra.Trim.ToUpper = objDefault.Letra.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062915) & Numero.Letra & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062963) & Numero.Letra & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.LinkBook = objDefault.LinkBook Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062952) & CStr((Numero.LinkBook))
                        Else
                            Criteria &= By.p(-715062998) & CStr((Numero.LinkBook))
                        End If
                    End If

                    If Not Numero.UseColor = objDefault.UseColor Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715063037) & CStr(If(Numero.UseColor, 1, 0))
                        Else
                            Criteria &= By.p(-715063011) & CStr(If(Numero.UseColor, 1, 0))
                        End If
                    End If

                    If Not Numero.LinkVista = objDefault.LinkVista Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062806) & CStr((Numero.LinkVista))
                        Else
                            Criteria &= By.p(-715062841) & CStr((Numero.LinkVista))
                        End If
                    End If

                    If Not Numero.Llave.Trim.ToUpper = objDefault.Llave.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057894) & Numero.Llave & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057686) & Numero.Llave & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Nom_Col.Trim.ToUpper = objDefault.Nom_Col.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057763) & Numero.Nom_Col & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058065) & Numero.Nom_Col & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Nombre.Trim.ToUpper = objDefault.Nombre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715038597) & Numero.Nombre & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715088701) & Numero.Nombre & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.O_Num = objDefault.O_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062817) & CStr((Numero.O_Num)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062865) & CStr((Numero.O_Num)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Oculto.Trim.ToUpper = objDefault.Oculto.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058131) & Numero.Oculto & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058116) & Numero.Oculto & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.OrdenCalculo = objDefault.OrdenCalculo Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062854) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062893) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Page_Index = objDefault.Page_Index Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056695) & CStr((Numero.Page_Index))
                        Else
                            Criteria &= By.p(-715056731) & CStr((Numero.Page_Index))
                        End If
                    End If

                    If Not Numero.Plantilla = objDefault.Plantilla Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058166) & CStr((Numero.Plantilla))
                        Else
                            Criteria &= By.p(-715057945) & CStr((Numero.Plantilla))
                        End If
                    End If

                    If Not Numero.Rel_Def = objDefault.Rel_Def Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057921) & CStr((Numero.Rel_Def)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057975) & CStr((Numero.Rel_Def)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.SoloLectura.Trim.ToUpper = objDefault.SoloLectura.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058010) & Numero.SoloLectura & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057988) & Numero.SoloLectura & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Tab_Bng = objDefault.Tab_Bng Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056708) & CStr((Numero.Tab_Bng))
                        Else
                            Criteria &= By.p(-715056753) & CStr((Numero.Tab_Bng))
                        End If
                    End If

                    If Not Numero.Tipo_Sec = objDefault.Tipo_Sec Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058031) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715055585) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Valida.Trim.ToUpper = objDefault.Valida.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715063177) & Numero.Valida & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715063226) & Numero.Valida & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.ValidacionEsp.Trim.ToUpper = objDefault.ValidacionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057335) & Numero.ValidacionEsp & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057375) & Numero.ValidacionEsp & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Width = objDefault.Width Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057145) & CStr((Numero.Width))
                        Else
                            Criteria &= By.p(-715057404) & CStr((Numero.Width)) & By.p(-715118893)
                        End If
                    End If

                    If Not Criteria.Trim = String.Empty Then
                        Criteria = By.p(-715122665) & Criteria
                    End If
                    ' This overload queries the system connection string.
                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(By.p(-715063112) & Criteria, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Dim toReturn(-1) As CLS_Doc_Num03
                            For Each reg As DataRow In dt.Rows
                                ReDim Preserve toReturn(toReturn.Length)
                                ' Elements are created with the parameterless constructor, and
                                ' only five properties are copied from the row. Every other
                                ' property keeps its constructor default, so calling Update on
                                ' these objects would write those defaults.
                                toReturn(toReturn.Length - 1) = New CLS_Doc_Num03
                                With toReturn(toReturn.Length - 1)
                                    ' Id_Num is converted without a DBNull check, so a null key
                                    ' makes CInt throw and the whole search fails through the
                                    ' catch.
                                    .Id_Num = CInt(reg.Item(By.p(-715059285)))
                                    .Dato_Num = reg.Item(By.p(-715059266)).ToString.Trim
                                    .Nombre = reg.Item(By.p(-715126337)).ToString.Trim
                                    ' Tipo_Sec takes the first character of the trimmed text.
                                    .Tipo_Sec = CChar(reg.Item(By.p(-715054389)).ToString.Trim)
                                    ' Idx_Tab is the only copied column guarded against null;
                                    ' otherwise it stays 0.
                                    If Not IsDBNull(reg.Item(By.p(-715054376))) Then .Idx_Tab = CShort(reg.Item(By.p(-715054376)))
                                End With
                            Next
                            Return toReturn
                        End If
                    End If
                Else
                    Console.WriteLine(By.p(-715063233))
                End If
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion SimpleHelp_FindBy {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
            Return Nothing
        End Function


        ''' <summary>
        ''' Metodo de busqueda simple de registros 
        ''' </summary>
        ''' <param name="Numero">Datos para Busqueda</param>
        ''' <returns>Resultado de la busqueda</returns>
        ''' <remarks>Generado</remarks>
        Public Shared Function SimpleHelp_FindBy(Numero As CLS_Doc_Num03, connectionString As String) As CLS_Doc_Num03()
            ' Connection-string variant of SimpleHelp_FindBy. Like the two-argument FindBy, it
            ' does not examine UseColor.
            Dim objDefault As CLS_Doc_Num03

            Dim Criteria As String = String.Empty
            Try
                If Numero IsNot Nothing Then
                    objDefault = New CLS_Doc_Num03
                    Numero = WithEscapedText(Numero)
                    If Not Numero.C_Num = objDefault.C_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715059687), Numero.C_Num)
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715059474), Numero.C_Num)
                        End If
                    End If

                    If Not Numero.Cmp_Binding.Trim.ToUpper = objDefault.Cmp_Binding.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058390), Numero.Cmp_Binding, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058432), Numero.Cmp_Binding, By.p(-715118893))
                        End If
                    End If

                    If Not Numero.Cmp_Filtro.Trim.ToUpper = objDefault.Cmp_Filtro.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058203), Numero.Cmp_Filtro, By.p(-715118893))
                        Else
                            Criteria = String.Concat(Criteria, By.p(-715058192), Numero.Cmp_Filtro, By.p(-715118893))
                        End If
                    End If

                    If Not Numero.Cmp_Padre.Trim.ToUpper = objDefault.Cmp_Padre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria = String.Concat(Criteria, By.p(-715058230), Numero.Cmp_Padre, By.p(-715118893))
                        Else
                            Criteria &= By.p(-715058266) & Numero.Cmp_Padre & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.CmpBase = objDefault.CmpBase Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058247) & CStr((Numero.CmpBase)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058293) & CStr((Numero.CmpBase)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Coord_X = objDefault.Coord_X Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053162) & CStr((Numero.Coord_X))
                        Else
                            Criteria &= By.p(-715053471) & CStr((Numero.Coord_X))
                        End If
                    End If

                    If Not Numero.Coord_Y = objDefault.Coord_Y Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715053441) & CStr((Numero.Coord_Y))
                        Else
                            Criteria &= By.p(-715053490) & CStr((Numero.Coord_Y))
                        End If
                    End If

                    If Not Numero.Cve_Doc = objDefault.Cve_Doc Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715032676) & CStr((Numero.Cve_Doc))
                        Else
                            Criteria &= By.p(-715032977) & CStr((Numero.Cve_Doc))
                        End If
                    End If

                    If Not Numero.Dato_Num.Trim.ToUpper = objDefault.Dato_Num.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059462) & Numero.Dato_Num & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715059497) & Numero.Dato_Num & By.p(-715118893)
                        End If
                    End If

                    If Numero.DefValue IsNot Nothing AndAlso Numero.DefValue.Trim.ToUpper <> objDefault.DefValue.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715052781) & Numero.DefValue & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715052564) & Numero.DefValue & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Documentacion.Trim.ToUpper = objDefault.Documentacion.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058603) & Numero.Documentacion & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058643) & Numero.Documentacion & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Formula.Trim.ToUpper = objDefault.Formula.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059537) & Numero.Formula & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715059527) & Numero.Formula & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.FuncionAutomatica.Trim.ToUpper = objDefault.FuncionAutomatica.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058470) & Numero.FuncionAutomatica & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058498) & Numero.FuncionAutomatica & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.FuncionEsp.Trim.ToUpper = objDefault.FuncionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058535) & Numero.FuncionEsp & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057804) & Numero.FuncionEsp & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Id_Num = objDefault.Id_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715059562) & CStr((Numero.Id_Num))
                        Else
                            Criteria &= By.p(-715062938) & CStr((Numero.Id_Num))
                        End If
                    End If

                    If Not Numero.Idx_Tab = objDefault.Idx_Tab Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056845) & CStr((Numero.Idx_Tab))
                        Else
                            Criteria &= By.p(-715056894) & CStr((Numero.Idx_Tab))
                        End If
                    End If

                    If Not Numero.Letra.Trim.ToUpper = objDefault.Letra.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062915) & Numero.Letra & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062963) & Numero.Letra & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.LinkBook = objDefault.LinkBook Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062952) & CStr((Numero.LinkBook))
                        Else
                            Criteria &= By.p(-715062998) & CStr((Numero.LinkBook))
                        End If
                    End If

                    If Not Numero.LinkVista = objDefault.LinkVista Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062806) & CStr((Numero.LinkVista))
                        Else
                            Criteria &= By.p(-715062841) & CStr((Numero.LinkVista))
                        End If
                    End If

                    If Not Numero.Llave.Trim.ToUpper = objDefault.Llave.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057894) & Numero.Llave & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057686) & Numero.Llave & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Nom_Col.Trim.ToUpper = objDefault.Nom_Col.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057763) & Numero.Nom_Col & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058065) & Numero.Nom_Col & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Nombre.Trim.ToUpper = objDefault.Nombre.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715038597) & Numero.Nombre & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715088701) & Numero.Nombre & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.O_Num = objDefault.O_Num Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062817) & CStr((Numero.O_Num)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062865) & CStr((Numero.O_Num)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Oculto.Trim.ToUpper = objDefault.Oculto.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058131) & Numero.Oculto & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715058116) & Numero.Oculto & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.OrdenCalculo = objDefault.OrdenCalculo Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715062854) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715062893) & CStr((Numero.OrdenCalculo)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Page_Index = objDefault.Page_Index Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056695) & CStr((Numero.Page_Index))
                        Else
                            Criteria &= By.p(-715056731) & CStr((Numero.Page_Index))
                        End If
                    End If

                    If Not Numero.Plantilla = objDefault.Plantilla Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058166) & CStr((Numero.Plantilla))
                        Else
                            Criteria &= By.p(-715057945) & CStr((Numero.Plantilla))
                        End If
                    End If

                    If Not Numero.Rel_Def = objDefault.Rel_Def Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057921) & CStr((Numero.Rel_Def)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057975) & CStr((Numero.Rel_Def)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.SoloLectura.Trim.ToUpper = objDefault.SoloLectura.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058010) & Numero.SoloLectura & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057988) & Numero.SoloLectura & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Tab_Bng = objDefault.Tab_Bng Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715056708) & CStr((Numero.Tab_Bng))
                        Else
                            Criteria &= By.p(-715056753) & CStr((Numero.Tab_Bng))
                        End If
                    End If

                    If Not Numero.Tipo_Sec = objDefault.Tipo_Sec Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715058031) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715055585) & CStr((Numero.Tipo_Sec)) & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Valida.Trim.ToUpper = objDefault.Valida.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715063177) & Numero.Valida & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715063226) & Numero.Valida & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.ValidacionEsp.Trim.ToUpper = objDefault.ValidacionEsp.Trim.ToUpper Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057335) & Numero.ValidacionEsp & By.p(-715118893)
                        Else
                            Criteria &= By.p(-715057375) & Numero.ValidacionEsp & By.p(-715118893)
                        End If
                    End If

                    If Not Numero.Width = objDefault.Width Then
                        If Criteria.Trim = String.Empty Then
                            Criteria &= By.p(-715057145) & CStr((Numero.Width))
                        Else
                            Criteria &= By.p(-715057404) & CStr((Numero.Width)) & By.p(-715118893)
                        End If
                    End If

                    If Not Criteria.Trim = String.Empty Then
                        Criteria = By.p(-715122665) & Criteria
                    End If
                    ' Runs on the connectionString argument instead of the system connection.
                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(By.p(-715063112) & Criteria, connectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Dim toReturn(-1) As CLS_Doc_Num03
                            For Each reg As DataRow In dt.Rows
                                ReDim Preserve toReturn(toReturn.Length)
                                ' Fills the same five properties as the single-argument overload.
                                toReturn(toReturn.Length - 1) = New CLS_Doc_Num03
                                With toReturn(toReturn.Length - 1)
                                    .Id_Num = CInt(reg.Item(By.p(-715059285)))
                                    .Dato_Num = reg.Item(By.p(-715059266)).ToString.Trim
                                    .Nombre = reg.Item(By.p(-715126337)).ToString.Trim
                                    .Tipo_Sec = CChar(reg.Item(By.p(-715054389)).ToString.Trim)
                                    If Not IsDBNull(reg.Item(By.p(-715054376))) Then .Idx_Tab = CShort(reg.Item(By.p(-715054376)))
                                End With
                            Next
                            Return toReturn
                        End If
                    End If
                Else
                    Console.WriteLine(By.p(-715063233))
                End If
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion SimpleHelp_FindBy {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
            ' Returned for a Nothing template or an empty result.
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns a shallow copy of the template with the single quotes in its text properties
        ''' doubled. The search methods can then concatenate those values into criteria while the
        ''' caller's object keeps its original text.
        ''' </summary>
        Private Shared Function WithEscapedText(Numero As CLS_Doc_Num03) As CLS_Doc_Num03
            ' MemberwiseClone copies every field, including the inherited ones. Strings are
            ' immutable, so reassigning them on the copy leaves the original untouched.
            Dim copy As CLS_Doc_Num03 = DirectCast(Numero.MemberwiseClone(), CLS_Doc_Num03)
            With copy
                .Cmp_Binding = EscapeLiteral(.Cmp_Binding)
                .Cmp_Filtro = EscapeLiteral(.Cmp_Filtro)
                .Cmp_Padre = EscapeLiteral(.Cmp_Padre)
                .Dato_Num = EscapeLiteral(.Dato_Num)
                ' m_DefValue is escaped through CStr only when it is not Nothing; a Nothing value
                ' stays as it is.
                If .m_DefValue IsNot Nothing Then .m_DefValue = EscapeLiteral(CStr(.m_DefValue))
                .Documentacion = EscapeLiteral(.Documentacion)
                .Formula = EscapeLiteral(.Formula)
                .FuncionAutomatica = EscapeLiteral(.FuncionAutomatica)
                .FuncionEsp = EscapeLiteral(.FuncionEsp)
                .Letra = EscapeLiteral(.Letra)
                .Llave = EscapeLiteral(.Llave)
                .Nom_Col = EscapeLiteral(.Nom_Col)
                ' Only text properties are escaped; numeric and char values are copied unchanged.
                .Nombre = EscapeLiteral(.Nombre)
                .Oculto = EscapeLiteral(.Oculto)
                .SoloLectura = EscapeLiteral(.SoloLectura)
                .Valida = EscapeLiteral(.Valida)
                .ValidacionEsp = EscapeLiteral(.ValidacionEsp)
            End With
            Return copy
        End Function

        ''' <summary>
        ''' Doubles each single quote, the SQL way of writing a quote inside a string literal: "O'X"
        ''' becomes "O''X". Nothing stays Nothing, so callers can pass unset strings.
        ''' </summary>
        Private Shared Function EscapeLiteral(value As String) As String
            If value Is Nothing Then Return Nothing
            Return value.Replace("'", "''")
        End Function

        ''' <summary>
        ''' Turns a zero-based counter into a spreadsheet-style letter code: 0 to 25 give A to Z,
        ''' and larger values give two letters.
        ''' </summary>
        Public Shared Function GetLetter(Counter As Short) As String
            Try
                If Counter >= 0 AndAlso Counter < 26 Then
                    ' Asc("A") is 65, so a Counter of 3 gives Chr(68), which is "D".
                    Return Chr(Asc("A") + Counter)
                Else
                    ' Integer division and Mod split the counter into a leading and a trailing
                    ' letter. For 27, FirstLetter is 1 and SecondLetter is 1.
                    Dim FirstLetter As UInt16 = CUShort(Counter \ 26)
                    ' A negative Counter gives a negative quotient or remainder here (for example,
                    ' -5 Mod 26 is -5), so CUShort throws and the catch rewraps the error.
                    Dim SecondLetter As UInt16 = CUShort(Counter Mod 26)
                    ' The leading letter is offset by one because a quotient of 1 must map to A.
                    ' So 27 gives Chr(65) & Chr(66), which is "AB"; 52 gives "BA"; and 701 gives
                    ' "ZZ".
                    Return Chr(Asc("A") - 1 + FirstLetter) & Chr(Asc("A") + SecondLetter)
                End If
            Catch ex As Exception
                Dim err As String = String.Format("Error en Funcion GetLetter {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function

#End Region

#Region "Metodos Constructores"

        ''' <summary>
        ''' Starting point for every constructor. It points ConnectionString at
        ''' CONFIG.SystemConnectionString, and together with the field initializers above it
        ''' produces the values FindBy treats as unset.
        ''' </summary>
        Public Sub New()
            Me.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
            ' m_DefValue starts as an empty string, the same value Load stores for a null column.
            m_DefValue = String.Empty
        End Sub

        ''' <summary>
        ''' Loads by id through the system connection, since ConnectionString cannot be changed
        ''' before Load runs. An unknown id leaves the defaults in place.
        ''' </summary>
        Public Sub New(Id_Num03 As Integer)
            Me.New()
            Load(Id_Num03)
        End Sub

        ''' <summary>
        ''' Hydrates from an existing row without a database call. The row must contain every column
        ''' Load(Row) reads.
        ''' </summary>
        Public Sub New(Row As DataRow)
            Me.New()
            Load(Row)
        End Sub

#End Region

    End Class
End Namespace
