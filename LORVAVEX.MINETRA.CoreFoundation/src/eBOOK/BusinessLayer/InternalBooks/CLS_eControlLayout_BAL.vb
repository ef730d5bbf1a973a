' Keeps the "eControlLayout" internal book, which stores control layouts either as a standard
' layout per form, layout name and extra key or as a per-user copy of that layout. The book
' framework gets its description and its five template fields from this class. Every data
' operation goes through the data-access object created in the constructor, which also holds the
' connection string. Before saving, both save methods look up a record with the same keys so that
' its Id is reused, and SaveLayout then updates that record instead of inserting a new one.
' GetLayoutXml picks the user or standard layout and falls back to the standard XML, returning an
' empty string whenever nothing usable is found.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.EVRERA.[GLOBAL]

Namespace eBOOK.BusinessLayer.InternalBooks
    ''' <summary>
    ''' Implements IInternalBook on top of CLS_InternalBook; the interface members below return
    ''' fixed values, while the layout methods pass through to m_eControlLayout_DAL.
    ''' </summary>
    Public Class CLS_eControlLayout_BAL : Inherits CLS_InternalBook : Implements IInternalBook

        ''' <summary>
        ''' Only used as the template version in GetBookStructure; the Version property returns its
        ''' own literal, so changing one does not change the other.
        ''' </summary>
        Public Const TemplateVersion as string = "1.0.0.0"
        ''' <summary>
        ''' Serves as the book name, the template description and the argument of the not-found
        ''' message, so renaming it changes all three.
        ''' </summary>
        Public Const m_BookName As String = "eControlLayout"

        ''' <summary>
        ''' Created once in the constructor and never replaced, so it is never Nothing when the
        ''' methods below run.
        ''' </summary>
        Protected m_eControlLayout_DAL As CLS_eControlLayout_DAL

        Public Sub New()
            m_eControlLayout_DAL = New CLS_eControlLayout_DAL
        End Sub

        ''' <summary>
        ''' Has no backing field; reading or writing it goes straight to the data-access object.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                Return m_eControlLayout_DAL.ConnectionString
            End Get
            Set(ByVal Value As String)
                m_eControlLayout_DAL.ConnectionString = Value
            End Set
        End Property

        ''' <summary>
        ''' Private, so callers can only reach it through an IInternalBook reference.
        ''' </summary>
        Private ReadOnly Property BookName As String Implements IInternalBook.BookName
            Get
                Return m_BookName
            End Get
        End Property


        ReadOnly Property BookDescription As String Implements IInternalBook.BookDescription
            Get
                Return "Administración de layout estándar y de usuario para controles"
            End Get
        End Property

        ReadOnly Property Version As String Implements IInternalBook.Version
            Get
                Return "1.0.0.0"
            End Get
        End Property

        ''' <summary>
        ''' Always True for this book.
        ''' </summary>
        ReadOnly Property FixedHeaderTable As Boolean Implements IInternalBook.FixedHeaderTable
            Get
                Return True
            End Get
        End Property

        'Estructura del libro
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure

            ' Any exception while building the structure is written to the console and rethrown as
            ' a new Exception whose text is DictMessages.k_EXC_GETTING_BOOK_STRUCTURE formatted
            ' with the original message; the original exception object is not carried along.
            Try

                ' The book-name not-found message, built once here and passed to the structure.
                Dim BookNotFoundMessage As String = String.Format(DictMessages.k_ERR_METHOD_NOT_FOUND, m_BookName)

                Dim _BookInfo As New CLS_BookInfo

                _BookInfo.Name = m_BookName
                _BookInfo.Description = BookDescription
                _BookInfo.Status = CLS_BookInfo.eStatus.Active

                Dim _Template As New CLS_Template

                _Template.Version = TemplateVersion
                _Template.Description = m_BookName
                ' The field list is rebuilt on each call, so every structure gets its own
                ' collection.
                _Template.Fields = Me.GetTemplateFieldStruct

                Return New CLS_BookStructure(AssemblyName, _BookInfo, BookNotFoundMessage, _Template)

            Catch ex As Exception
                Dim MsgErr As String = String.Format(DictMessages.k_EXC_GETTING_BOOK_STRUCTURE, ex.Message)
                Console.WriteLine(MsgErr)
                Throw New Exception(MsgErr)
            End Try

        End Function
        ''' <summary>
        ''' Builds the five fields in a fixed order, all in section "E" at X = 5, with TabIndex
        ''' stepping by 4 (0, 4, 8, 12, 16) and Coord_Y stepping by 21 (5, 26, 47, 68, 89). This
        ''' spacing leaves room to insert a field between two existing ones without renumbering.
        ''' </summary>
        Function GetTemplateFieldStruct() As CLS_Template_Field_Collection Implements IInternalBook.GetTemplateFieldStruct

            Dim TFields As CLS_Template_Field_Collection = New CLS_Template_Field_Collection

            Dim Layname_Field As New CLS_Template_Fields
            With Layname_Field
                .Description = "Nombre_de_Layout"
                .SectionType = "E"c
                ' Only the first three fields set isMandatory explicitly; LayoutXml and
                ' codigo_empresa keep whatever default CLS_Template_Fields gives.
                .isMandatory = True
                .FieldType = CLS_Template_Fields.eFieldTypes.Texto.ToString
                .TabIndex = 0
                .FieldName = "LayoutName"
                .Coord_X = 5
                .Coord_Y = 5
                .Width = 112
            End With

            TFields.Add(Layname_Field)

            Dim ExtraKey As New CLS_Template_Fields
            With ExtraKey
                .Description = "extra_key"
                .SectionType = "E"c
                .isMandatory = True
                .FieldType = CLS_Template_Fields.eFieldTypes.Texto.ToString
                .TabIndex = 4
                .FieldName = "ExtraKey"
                .Coord_X = 5
                .Coord_Y = 26
                .Width = 112
            End With

            TFields.Add(ExtraKey)

            Dim FecCami As New CLS_Template_Fields
            With FecCami
                .Description = "Fecha_cambio"
                .SectionType = "E"c
                ' The change-date field is typed Fecha and is the one optional field set
                ' explicitly.
                .isMandatory = False
                .FieldType = CLS_Template_Fields.eFieldTypes.Fecha.ToString
                .TabIndex = 8
                .FieldName = "last_refresh_date"
                .Coord_X = 5
                .Coord_Y = 47
                .Width = 112
            End With

            TFields.Add(FecCami)

            Dim xml_control As New CLS_Template_Fields
            With xml_control
                .Description = "xml_control"
                .SectionType = "E"c
                .FieldType = CLS_Template_Fields.eFieldTypes.Texto.ToString
                ' LayoutXml is the only field with an explicit Length (5000), and it is wider
                ' (200) than the others (112) to fit the XML text.
                .Length = 5000
                .TabIndex = 12
                .FieldName = "LayoutXml"
                .Coord_X = 5
                .Coord_Y = 68
                .Width = 200
            End With

            TFields.Add(xml_control)

            Dim codigoEmpres As New CLS_Template_Fields
            With codigoEmpres
                .Description = "codigo_empresa"
                .SectionType = "E"c
                .FieldType = CLS_Template_Fields.eFieldTypes.Numero.ToString
                .TabIndex = 16
                .FieldName = "codigo_empresa"
                .Coord_X = 5
                .Coord_Y = 89
                .Width = 112
            End With

            TFields.Add(codigoEmpres)

            Return TFields

        End Function

        ''' <summary>
        ''' Looks up a record by its Id and returns whatever the data layer yields, with no extra
        ''' checks.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_eControlLayout_Info
            Return m_eControlLayout_DAL.GetEntityObject(Id)
        End Function

        'Métodos específicos del Layout
        ''' <summary>
        ''' Obtener el Layout estándar
        ''' </summary>
        ''' <param name="FormName">Nombre del objeto contenedor (Ventana, Área, etc)</param>
        ''' <param name="LayoutName">Nombre del conjunto controles visuales descritos en el Layout</param>
        ''' <param name="ExtraKey">Clave opcional para separar conjuntos asociados a un objeto diferente al FormName</param>
        ''' <returns>Layout estándar del conjunto</returns>
        Public Function GetDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As CLS_eControlLayout_Info
            Return m_eControlLayout_DAL.GetDefaultLayout(FormName, LayoutName, ExtraKey)
        End Function

        ''' <summary>
        ''' Obtener el Layout de Usuario
        ''' </summary>
        ''' <param name="UserLogin">Login del usuario a restringir la información</param>
        ''' <param name="FormName">Nombre del objeto contenedor (Ventana, Área, etc)</param>
        ''' <param name="LayoutName">Nombre del conjunto controles visuales descritos en el Layout</param>
        ''' <param name="ExtraKey">Clave opcional para separar conjuntos asociados a un objeto diferente al FormName</param>
        ''' <returns>Layout del usuario asociado al Login recibido.</returns>
        Public Function GetUserLayout(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As CLS_eControlLayout_Info
            Return m_eControlLayout_DAL.GetUserLayout(UserLogin, FormName, LayoutName, ExtraKey)
        End Function

        ''' <summary>
        ''' Almacena el Layout de Usuario
        ''' </summary>
        ''' <param name="EntityObject">Objeto a guardar</param>
        ''' <returns>ID del Layout almacenado</returns>
        Public Function SaveUserLayout(ByVal UserName As String, ByVal EntityObject As CLS_eControlLayout_Info) As Integer
            ' Looks up the user's existing record by the same four keys first, so a second save of
            ' the same layout reuses the stored Id and updates the row.
            Try 'Se agrega try...catch porque se solicitó validar la limpieza del layout almacenado
                With EntityObject
                    ' An existing record found here keeps its Id, so SaveLayout updates it instead
                    ' of inserting another row.
                    Dim RealObject As CLS_eControlLayout_Info = GetUserLayout(UserName, .FormName, .LayoutName, .ExtraKey)
                    ' When no user record exists, a fresh entity is used; its Id stays 0, so
                    ' SaveLayout inserts it.
                    If RealObject Is Nothing Then RealObject = New CLS_eControlLayout_Info
                    RealObject.FormName = .FormName
                    RealObject.LayoutName = .LayoutName
                    RealObject.ExtraKey = .ExtraKey
                    RealObject.LayoutXml = .LayoutXml
                    ' Only the key fields and LayoutXml are copied from EntityObject; its Id,
                    ' IsDefault and UserLogin are ignored, and UserLogin always comes from the
                    ' UserName argument.
                    RealObject.IsDefault = False
                    RealObject.UserLogin = UserName
                    Return Me.SaveLayout(RealObject)
                End With
            Catch ex As Exception
                ' A Nothing EntityObject fails on the first member access inside the With block
                ' and is reported through this message as well; errors from SaveLayout arrive here
                ' already wrapped once.
                Throw New Exception(String.Format(DictMessages.k_EXC_WHILE_SAVING_USER_LAYOUT, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Almacena el Layout estándar
        ''' </summary>
        ''' <param name="EntityObject">Objeto a guardar</param>
        ''' <returns>ID del Layout almacenado</returns>
        Public Function SaveDefaultLayout(ByVal EntityObject As CLS_eControlLayout_Info) As Integer
            Try 'Se agrega try...catch porque se solicitó validar la limpieza del layout almacenado
                With EntityObject
                    ' The standard layout is found by form, layout name and extra key only,
                    ' without any user login.
                    Dim RealObject As CLS_eControlLayout_Info = GetDefaultLayout(.FormName, .LayoutName, .ExtraKey)
                    If RealObject Is Nothing Then RealObject = New CLS_eControlLayout_Info
                    RealObject.FormName = .FormName
                    RealObject.LayoutName = .LayoutName
                    RealObject.ExtraKey = .ExtraKey
                    RealObject.LayoutXml = .LayoutXml
                    ' UserLogin is never set here, so a new record keeps the entity's default and
                    ' an existing record keeps its stored value.
                    RealObject.IsDefault = True
                    Return Me.SaveLayout(RealObject)
                End With
            Catch ex As Exception
                Throw New Exception(String.Format(DictMessages.k_EXC_WHILE_SAVING_DEFAULT_LAYOUT, ex.Message))
            End Try

        End Function


        ''' <summary>
        ''' Almacena el Layout
        ''' </summary>
        ''' <param name="Value">Objeto a guardar</param>
        ''' <returns>ID del Layout almacenado</returns>
        Private Function SaveLayout(ByVal Value As CLS_eControlLayout_Info) As Integer

            Try
                ' A Nothing value raises k_EXC_INVALID_ENTITY_AS_PARAMETER, which the Catch below
                ' wraps again in k_EXC_WHILE_SAVING_ENTITY.
                If Not Value Is Nothing Then
                    With Value
                        'Verificar si existe el Id
                        If .Id = Nothing Then
                            'Insertar
                            Return m_eControlLayout_DAL.Insert(Value)
                        Else
                            'Actualizar
                            If m_eControlLayout_DAL.Update(Value) > 0 Then
                                ' Comparing an Integer Id with Nothing is the same as comparing it
                                ' with 0, so Id 0 inserts and returns the data layer's insert
                                ' result, while Id 17 updates and returns 17 if at least one row
                                ' changed.
                                Return .Id
                            Else
                                ' For the Integer return type Nothing becomes 0, so a caller sees
                                ' 0 when the update touched no rows.
                                Return Nothing
                            End If
                        End If
                    End With
                Else
                    Throw New Exception(DictMessages.k_EXC_INVALID_ENTITY_AS_PARAMETER)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format(DictMessages.k_EXC_WHILE_SAVING_ENTITY, ex.Message))
            End Try

        End Function

        '----- NUevas Funciones ------
        'Retorna el XML del Layout del Usuario, Si no existe del estándar
        Public Function GetLayoutXml(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As String
            Try
                Dim LayoutUsuario As CLS_eControlLayout_Info = Nothing
                ' In design mode the first lookup already reads the standard layout; otherwise the
                ' layout of the user in gUsuario.Login is read.
                If ModFunciones.DesignMode Then
                    'Si estamos en el diseñador busca el Layout estándar
                    LayoutUsuario = GetDefaultLayout(FormName, LayoutName, ExtraKey)
                Else
                    'Si se está trabajando funcionalmente buscará el Layout de usuario
                    LayoutUsuario = GetUserLayout(gUsuario.Login, FormName, LayoutName, ExtraKey)
                End If

                ' A record whose XML is Nothing, empty or whitespace counts as missing, so the
                ' code falls back to the standard layout.
                If Not LayoutUsuario Is Nothing AndAlso Not String.IsNullOrWhiteSpace(LayoutUsuario.LayoutXml) Then
                    Return LayoutUsuario.LayoutXml
                Else
                    'El estándar siempre se tratará de recuperar
                    LayoutUsuario = GetDefaultLayout(FormName, LayoutName, ExtraKey)
                    ' In design mode this second lookup repeats the same standard query, so the
                    ' empty-string result means no standard layout has usable XML.
                    If Not LayoutUsuario Is Nothing AndAlso Not String.IsNullOrWhiteSpace(LayoutUsuario.LayoutXml) Then
                        Return LayoutUsuario.LayoutXml
                    Else
                        Return String.Empty
                    End If
                End If

            Catch
                ' Any exception, including one from reading gUsuario.Login, is swallowed and gives
                ' the same empty string as "no layout", so callers cannot tell the two apart.
                Return String.Empty
            End Try

        End Function

        'Retorna la fecha del ultimo cambio en el Layout
        Public Function GetLayout_Fha_cambio(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String, ByVal isDefault As Boolean) As Date
            ' isDefault chooses between the standard and the user record; the date comes from the
            ' data layer unchanged.
            Return m_eControlLayout_DAL.GetLayout_Fha_cambio(FormName, LayoutName, ExtraKey, isDefault)
        End Function

        ''' <summary>
        ''' Returns the data layer's Id for the standard layout; ExistsDefaultLayout relies on this
        ''' being above 0 only when a record exists.
        ''' </summary>
        Public Function GetDefaultLayoutId(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
            Return m_eControlLayout_DAL.GetDefaultLayoutId(FormName, LayoutName, ExtraKey)
        End Function

        ''' <summary>
        ''' Same lookup keyed additionally by UserLogin, used by ExistsUserLayout.
        ''' </summary>
        Public Function GetUserLayoutId(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
            Return m_eControlLayout_DAL.GetUserLayoutId(UserLogin, FormName, LayoutName, ExtraKey)
        End Function

        Public Function ExistsDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Boolean
            ' Treats any Id of 0 or below as "no layout", matching SaveLayout's use of 0 for
            ' records not yet stored.
            Return m_eControlLayout_DAL.GetDefaultLayoutId(FormName, LayoutName, ExtraKey) > 0
        End Function

        Public Function ExistsUserLayout(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Boolean
            ' Same rule as ExistsDefaultLayout, so a user layout counts as present only when its
            ' Id is positive.
            Return m_eControlLayout_DAL.GetUserLayoutId(UserLogin, FormName, LayoutName, ExtraKey) > 0
        End Function

    End Class
End Namespace
