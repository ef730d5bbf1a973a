Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.Utils
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.BusinessLayer.DefaultBooks
    ''' <summary>
    ''' Lógica de negocios del libro eSupplier
    ''' </summary>
    ''' <remarks>Libro eSupplier</remarks>
    Public Class CLS_SupplierBAL
        Inherits CLS_BaseDefaultBook
        Public Const BookName As String = "eSupplier"

        Private m_DAO As New CLS_SupplierDAO
        ''' <summary>
        ''' Shadows hides the base property, so code that holds this object as CLS_BaseDefaultBook
        ''' reads the base value, not the DAO's.
        ''' </summary>
        Public Shadows Property ConnectionString() As String
            Get
                Return m_DAO.ConnectionString
            End Get

            Set(ByVal value As String)
                m_DAO.ConnectionString = value
            End Set
        End Property


        ''' <summary>
        ''' Obtiene el Proveedor basado en el ID del registro
        ''' </summary>
        ''' <param name="Id">ID del Proveedor</param>
        ''' <returns>Un objeto <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></returns>
        Public Function GetSupplier(ByVal Id As Integer) As CLS_SupplierInfo
            ' Each query builds its own DAO on the current connection string rather than sharing
            ' m_DAO.
            Dim oDAO As New CLS_SupplierDAO
            oDAO.ConnectionString = ConnectionString
            Return oDAO.GetEntityObject(Id)
        End Function

        ''' <summary>
        ''' Obtiene el Proveedor basado en el RFC
        ''' </summary>
        ''' <param name="Rfc">RFC del Proveedor</param>
        ''' <returns>Un objeto <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></returns>
        Public Function GetEntityObjectByRfc(ByVal Rfc As String) As CLS_SupplierInfo
            Dim oDAO As New CLS_SupplierDAO
            oDAO.ConnectionString = ConnectionString
            Return oDAO.GetEntityObjectByRfc(Rfc)
        End Function

        ''' <summary>
        ''' Obtiene los Proveedores registrados en la BD
        ''' </summary>
        ''' <returns>Una Lista de objetos <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></returns>
        Public Function GetSuppliers() As List(Of CLS_SupplierInfo)
            Dim oDAO As New CLS_SupplierDAO
            oDAO.ConnectionString = ConnectionString
            Return oDAO.GetEntityObjects()
        End Function

        Public Function UpdateObservacion(ByVal id As Integer, ByVal observ As String) As Integer
            Dim oDAO As New CLS_SupplierDAO
            oDAO.ConnectionString = ConnectionString
            Return oDAO.UpdateObservacion(id, observ)
        End Function


        ''' <summary>
        ''' Inserta o actualiza el Proveedor
        ''' </summary>
        ''' <param name="SupplierInfo">Un objeto <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></param>
        ''' <returns>El ID del registro</returns>
        Public Function Save(ByVal SupplierInfo As CLS_SupplierInfo) As Integer

            Dim _Return As Integer
            Try

                Dim oDAO As New CLS_SupplierDAO
                oDAO.ConnectionString = ConnectionString
                ' Save replaces the shared DAO with a fresh one on the current connection string,
                ' so later reads of ConnectionString go through this new instance.
                m_DAO = oDAO
                ' An Id of 0 marks a new supplier and goes to Insert. Any other Id, negative ones
                ' included, goes to Update. The result is whatever the DAO call returns.
                If SupplierInfo.Id = 0 Then
                    _Return = m_DAO.Insert(SupplierInfo)

                Else
                    _Return = m_DAO.Update(SupplierInfo)

                End If
            Catch ex As Exception

                Throw ex
            End Try

            Return _Return


        End Function


        ''' <summary>
        ''' Consulta los Proveedores que coinciden con los parámetros de búsqueda
        ''' </summary>
        ''' <param name="SupplierInfo">Un objeto <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></param>
        ''' <returns>Una Lista de objetos <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></returns>
        Public Function FindBy(ByVal SupplierInfo As CLS_SupplierInfo) As List(Of CLS_SupplierInfo)
            Dim oDAO As New CLS_SupplierDAO
            oDAO.ConnectionString = ConnectionString
            Return oDAO.FindBy(SupplierInfo)
        End Function


        ''' <summary>
        ''' Consulta los Proveedores que coinciden con los parámetros de búsqueda
        ''' </summary>
        ''' <param name="SupplierInfo">Un objeto <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></param>
        ''' <returns>Una Lista de objetos <see cref="CLS_SupplierInfo">CLS_SupplierInfo</see></returns>
        Public Function FindBy(ByVal SupplierInfo As CLS_SupplierInfo, ByVal Transaction As CLS_SqlCommandWithTransaction) As List(Of CLS_SupplierInfo)
            ' This overload uses the caller's transaction and never sets a connection string, so
            ' the query joins that transaction.
            Dim oDAO As New CLS_SupplierDAO
            oDAO.Transaction = Transaction
            Return oDAO.FindBy(SupplierInfo)
        End Function

        Public Const m_DefaultIntegradorCode As String = "eIntegradorProveedores"
        Public Const m_DefaultSubsetCode As String = "eSubconjuntoProveedores"
        Public Const TemplateVersion As String = "4.1.5.9"


        ''' <summary>
        ''' Obtiene el subconjunto por defecto para el integrador de Proveedores, si no lo encuentra, lo crea con la configuración estándar
        ''' </summary>
        Public Function GetOrCreateDefaultSubset() As CLS_SubsetInfo
            Dim _return As CLS_SubsetInfo = Nothing
            Dim oBAL As New CLS_SubSet
            Dim oSubset As CLS_SubsetInfo = oBAL.GetSubSetConfiguration(m_DefaultSubsetCode)
            If oSubset IsNot Nothing Then
                _return = oSubset
            Else
                Dim oBook As New CLS_Book
                ' With no registered eSupplier book, nothing is saved and the method returns
                ' Nothing.
                Dim _BookId As Integer = oBook.GetId(BookName)
                If _BookId > 0 Then
                    oSubset = New CLS_SubsetInfo
                    oSubset.AllowEdit = True
                    oSubset.AllowNew = True
                    oSubset.Code = m_DefaultSubsetCode
                    oSubset.DisplayEmailButton = True
                    oSubset.DisplayExcelButton = True
                    oSubset.DisplayPreviewButton = True
                    oSubset.SourceId = _BookId
                    ' The subset reads from the eSupplier book itself, given by SourceId.
                    oSubset.SourceType = CLS_SubsetInfo.eSubSetSourceType.TABESTINFO
                    oSubset.Title = "Proveedores"

                    'Guarda la configuración del nuevo subconjunto
                    oSubset.Id = oBAL.Save(oSubset)

                    _return = oSubset

                End If
            End If

            Return _return
        End Function


        ''' <summary>
        ''' Obtiene el Integrador de Proveedores por defecto, si no lo encuentra, crea una configuración estándar
        ''' </summary>
        ''' <returns>Configuración del integrador de Proveedores</returns>
        Public Function GetOrCreateDefaultIntegrador() As CLS_IntegradorConfigInfo
            Dim _return As CLS_IntegradorConfigInfo = Nothing
            Dim oBAL As New CLS_IntegradorConfigBAL

            Dim oInfo As CLS_IntegradorConfigInfo = oBAL.GetEntityObject(m_DefaultIntegradorCode)
            If oInfo IsNot Nothing Then
                ' A configuration found with an Id of 0 or less is not returned. It falls through,
                ' is overwritten with the standard values and is saved again.
                If oInfo.Id > 0 Then
                    Return oInfo
                End If

            End If

            Dim oBook As New CLS_Book
            Dim _BookId As Integer = oBook.GetId(BookName)
            Dim _UsersBookId As Integer
            If _BookId > 0 Then
                If oInfo Is Nothing Then
                    oInfo = New CLS_IntegradorConfigInfo
                End If
                oInfo.BookId = _BookId
                oInfo.Clave = m_DefaultIntegradorCode
                oInfo.Descripcion = "Integrador de Proveedores"
                oInfo.Nombre = "Proveedores"
                oInfo.UsarAgenda = True
                oInfo.Id = oBAL.Save(oInfo)

                'Crea un subconjunto con la configuración necesaria
                Dim oSubset = GetOrCreateDefaultSubset()
                Dim oSubsetIntegradorBAL As New CLS_SubConjuntosIntegradorBAL
                Dim oSubInfo As New CLS_SubConjuntosIntegradorInfo With {.IntegradorId = oInfo.Id, .SubconjuntoId = oSubset.Id, .SubconjuntoName = oSubset.Title}
                oSubsetIntegradorBAL.Save(oSubInfo)


                ' The users tab is only attached when a book named t_SA_ADM_0011 already exists,
                ' which is the name GetBookStructureSupplierUsers registers. If that book is
                ' missing on the first run, the integrator is still saved with an Id. Later calls
                ' then return early at the Id check and never add the tab, so the users book must
                ' be created first.
                _UsersBookId = oBook.GetId("t_SA_ADM_0011")
                If _UsersBookId > 0 Then
                    Dim oPestanasBAL As New CLS_IntegradorPestanasBAL
                    Dim oPestanasInfo As New CLS_IntegradorPestanasInfo With {.BookId = _UsersBookId, .IdConfiguracion = oInfo.Id}
                    Dim _List As List(Of CLS_IntegradorPestanasInfo) = oPestanasBAL.FindBy(oPestanasInfo)
                    ' The search filters on both the users book and this integrator, so the tab is
                    ' added at most once per pair, even though this branch can run again.
                    If _List Is Nothing OrElse (_List Is Nothing OrElse Not _List.Count > 0) Then

                        oPestanasInfo.BookId = _UsersBookId
                        oPestanasInfo.IdConfiguracion = oInfo.Id
                        oPestanasInfo.OrderIndex = 1
                        oPestanasInfo.PageDescription = "Proveedor"
                        oPestanasInfo.PageName = "Pestaña"
                        oPestanasInfo.RelationFieldName = "Proveedor"
                        ' A detail tab relates user rows to the supplier through the field named
                        ' Proveedor, and OrderIndex 1 puts it first.
                        oPestanasInfo.RelationType = CLS_IntegradorPestanasInfo.eRelationType.Detail

                        oPestanasBAL.Save(oPestanasInfo)
                    End If

                End If


                _return = oInfo
            End If
            Return _return
        End Function

        ''' <summary>
        ''' Prepara la estructura del libro en el servidor desde donde se utiliza, si encuentra errores se genera un mensaje,
        ''' si genera las tablas y campos los crea de forma automática DESDE CONSTRUCCIÓN
        ''' </summary>
        ''' <param name="AssemblyName">RUTA DEL LIBRO</param>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Dim oBookInfo As New CLS_BookInfo
                oBookInfo.ActualFolio = 1
                oBookInfo.InitialFolio = 1
                oBookInfo.LastUser = gUsuario.Login
                ' The structure is registered under the same name that GetOrCreateDefaultSubset
                ' and GetOrCreateDefaultIntegrador look up.
                oBookInfo.Name = BookName
                oBookInfo.Description = "Libro estándar para Proveedores"
                oBookInfo.Status = CLS_BookInfo.eStatus.ACTIVE

                Dim oTemplate As New CLS_Template
                'Descripcion de este formato
                oTemplate.Description = "Formato para el Proveedor estándar"
                oTemplate.Fields = Client.ClientsFieldCollection()
                oTemplate.Version = TemplateVersion

                Return New CLS_BookStructure(AssemblyName, oBookInfo, BookName, oTemplate)


            Catch ex As Exception
                Dim mensaje As String = String.Format("Error al obtener estructura. Razón: {0}", ex.Message)
                Console.WriteLine(mensaje)
                ' Callers get a plain Exception that carries only the original message, which is
                ' also written to the console.
                Throw New Exception(mensaje)
            End Try

        End Function

        ''' <summary>
        ''' Prepara la estructura del libro en el servidor desde donde se utiliza, si encuentra errores se genera un mensaje,
        ''' si genera las tablas y campos los crea de forma automática DESDE CONSTRUCCIÓN
        ''' </summary>
        ''' <param name="AssemblyName">RUTA DEL LIBRO</param>
        Public Function GetBookStructureSupplierUsers(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Dim _BookName = "eSupplierUsers"
                Dim oBookInfo As New CLS_BookInfo
                oBookInfo.ActualFolio = 1
                oBookInfo.InitialFolio = 1
                oBookInfo.LastUser = gUsuario.Login
                ' The registered name differs from _BookName, and it is this name that
                ' GetOrCreateDefaultIntegrador looks up to attach the users tab.
                oBookInfo.Name = "t_SA_ADM_0011"
                oBookInfo.Description = "Libro estándar para Administración de usuarios"
                oBookInfo.Status = CLS_BookInfo.eStatus.ACTIVE

                Dim oTemplate As New CLS_Template
                'Descripcion de este formato
                oTemplate.Description = "Formato para el usuarios de proveedores"
                oTemplate.Fields = EndUser.EndUserFieldCollection()
                oTemplate.Version = "1.0.0.4"

                Return New CLS_BookStructure(AssemblyName, oBookInfo, _BookName, oTemplate)


            Catch ex As Exception
                Dim mensaje As String = String.Format("Error al obtener estructura. Razón: {0}", ex.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try

        End Function


        Public Shared Function VerifyData() As Boolean

        End Function

        ''' <summary>
        ''' Debido a que algunos libros genéricos por regla de negocios utilizan el control de ayuda, se requiere obtener su configuración para asignar la etiqueta
        ''' Obtiene la configuración del control de Ayuda necesaria para el nuevo libro
        ''' </summary>
        Public Shared Function GetSupplierHelpConfiguration() As Integer
            Try
                Dim _Return As Integer
                Dim oBAL As New CLS_Book
                Dim oBookInfo = oBAL.GetBook(BookName)
                If oBookInfo.Id > 0 Then
                    Dim oHelpBAL As New CLS_HELP
                    Dim oTabEstInfo As New CLS_TabEstInfo

                    oTabEstInfo.Description = "Ayuda - Proveedor"
                    ' The existing help entry is matched by description only. If the saved
                    ' description changes, the next call creates another entry.
                    Dim _List = oHelpBAL.FindBy(oTabEstInfo)
                    If _List Is Nothing OrElse Not _List.Count > 0 Then
                        oTabEstInfo.Field1 = "TextoLargo"
                        oTabEstInfo.Field2 = "Descripcion"
                        ' For a book with Id 12 this gives "Seleccione 12".
                        oTabEstInfo.Code = String.Format("Seleccione {0}", oBookInfo.Id.ToString)
                        oTabEstInfo.Header1 = "TextoLargo"
                        oTabEstInfo.Header2 = "Descripcion"
                        oTabEstInfo.TableName = oBookInfo.HeaderTableName
                        _Return = oHelpBAL.Save(oTabEstInfo)
                    Else
                        ' When several entries share the description, the first one returned is
                        ' used.
                        _Return = _List(0).Id
                    End If

                End If

                ' Returns 0 when the eSupplier book has no Id above 0, because no help entry is
                ' looked up or saved.
                Return _Return
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Overrides ReadOnly Property Book_Name As String
            Get
                Return BookName
            End Get
        End Property

        Public Overrides Sub VerifyHelpinFields()

        End Sub
    End Class
End Namespace
