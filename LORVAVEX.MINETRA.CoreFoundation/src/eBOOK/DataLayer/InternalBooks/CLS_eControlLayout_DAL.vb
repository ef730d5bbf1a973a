Imports System.Text

Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports MINETRA.CLS_BD
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' Data access for the eControlLayout book. A default layout is a row with IsDefault=1 that is read
''' without a user filter. A user layout is a row with IsDefault=0 that is matched by UserLogin.
''' </summary>
Public Class CLS_eControlLayout_DAL

    Public Const BookName As String = "eControlLayout"

#Region "Propiedades"
    Public Property ConnectionString As String

#End Region

#Region "Methods"

#Region "Constructors"
    ''' <summary>
    ''' ConnectionString is only preset when CONFIG exists and has a system connection string.
    ''' Otherwise it stays Nothing until the caller sets it.
    ''' </summary>
    Public Sub New()
        If Not CONFIG Is Nothing AndAlso Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then
            Me.ConnectionString = CONFIG.SystemConnectionString
        End If
    End Sub

#End Region

#Region "Read"
    ''' <summary>
    ''' Obtiene un objeto de la clase de entidad
    ''' </summary>
    ''' <param name="Id">Identificador del nodo en la tabla</param>
    ''' <returns>Retorna un elemento de la clase de entidad>. Si no existe retorna Nothing</returns>
    ''' <remarks></remarks>
 
    Public Function GetEntityObject(ByVal Id As Integer) As EntityObjects.InternalBooks.CLS_eControlLayout_Info
        Try

            Dim HeaderTableName As String _
                = New CLS_MAESTRA() With {
            .ConnectionString = Me.ConnectionString
        }.GetHeaderTableName("eControlLayout")

            ' The blank-name check runs before any SQL is built, so a missing book mapping fails
            ' with a readable message instead of a malformed query.
            If String.IsNullOrWhiteSpace(HeaderTableName) Then _
                Throw New Exception(String.Format("No pudo obtenerse el nombre de la tabla HEADER del libro ({0})", "eControlLayout"))

            ' Id is an Integer, so it is written into the SQL without quotes.
            Dim dtResult As DataTable _
                = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE Id={1}", HeaderTableName, Id), Me.ConnectionString)

            If Not dtResult Is Nothing Then
                If dtResult.Rows.Count > 0 Then
                    ' Only the first row is used if several match.
                    Return GetEntityFromRow(dtResult.Rows(0))
                End If
            End If

            Return Nothing

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al obtener el objeto.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Obtiene un Objeto de la clase de entidad <see cref="EntityObjects.InternalBooks.CLS_eControlLayout_Info">CLS_eControlLayout_Info</see> a partir de un control de forma
    ''' </summary>
    ''' <param name="FormName">Nombre del form</param>
    ''' <param name="LayoutName">Nombre del grid</param>
    ''' <param name="ExtraKey">Clave extra del grid (opcional)</param>
    ''' <returns>Retorna un objeto de la clase <see cref="EntityObjects.InternalBooks.CLS_eControlLayout_Info">CLS_eControlLayout_Info</see>. Si no no se encontró el objeto devuelve Nothing</returns>
    ''' <remarks></remarks>
    Public Function GetDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As EntityObjects.InternalBooks.CLS_eControlLayout_Info
        Try
            Dim HeaderTableName As String _
                = New CLS_MAESTRA() With {
            .ConnectionString = Me.ConnectionString
        }.GetHeaderTableName("eControlLayout")

            If String.IsNullOrWhiteSpace(HeaderTableName) Then _
                Throw New Exception(String.Format("No pudo obtenerse el nombre de la tabla HEADER del libro ({0})", "eControlLayout"))

            Dim sbSQL As New StringBuilder
            sbSQL.AppendFormat("SELECT * FROM {0} ", HeaderTableName)
            ' IsDefault=1 selects the shared layout whatever the user.
            sbSQL.AppendFormat("WHERE {0}=1 ", "IsDefault")
            sbSQL.AppendFormat("AND {0}='{1}' ", "FormName", EscapeSqlText(FormName))
            sbSQL.AppendFormat("AND {0}='{1}' ", "LayoutName", EscapeSqlText(LayoutName))
            ' When ExtraKey is blank the ExtraKey column is not filtered at all, so any row for
            ' the form and layout can match and the first one returned wins.
            If Not String.IsNullOrWhiteSpace(ExtraKey) Then
                sbSQL.AppendFormat("AND {0}='{1}' ", "ExtraKey", EscapeSqlText(ExtraKey))
            End If

            Dim dtResult As DataTable _
                = SqlHelper.ExecuteDatatable(sbSQL.ToString, Me.ConnectionString)

            If Not dtResult Is Nothing Then
                If dtResult.Rows.Count > 0 Then
                    Return GetEntityFromRow(dtResult.Rows(0))
                End If
            End If

            Return Nothing


        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al obtener el objeto a partir de los datos usados en el control.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns last_refresh_date of the matching layout, or 1900-01-01 when no row matches or its
    ''' date is null.
    ''' </summary>
    Public Function GetLayout_Fha_cambio(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String, ByVal isDefault As Boolean) As Date
        Try
            Dim HeaderTableName As String _
                = New CLS_MAESTRA() With {
                    .ConnectionString = Me.ConnectionString
                }.GetHeaderTableName("eControlLayout")

            If String.IsNullOrWhiteSpace(HeaderTableName) Then _
                Throw New Exception(String.Format("No pudo obtenerse el nombre de la tabla HEADER del libro ({0})", "eControlLayout"))

            Dim sbSQL As New StringBuilder
            sbSQL.AppendFormat("SELECT last_refresh_date FROM {0} ", HeaderTableName)
            ' isDefault chooses default (1) or non-default (0) rows. This method has no UserLogin
            ' filter, so with isDefault False the date can come from any user's row.
            sbSQL.AppendFormat("WHERE {0}={1} ", "IsDefault", If(isDefault, 1, 0))
            sbSQL.AppendFormat("AND {0}='{1}' ", "FormName", EscapeSqlText(FormName))
            sbSQL.AppendFormat("AND {0}='{1}' ", "LayoutName", EscapeSqlText(LayoutName))
            If Not String.IsNullOrWhiteSpace(ExtraKey) Then
                sbSQL.AppendFormat("AND {0}='{1}' ", "ExtraKey", EscapeSqlText(ExtraKey))
            End If

            Dim dtResult As DataTable _
                = SqlHelper.ExecuteDatatable(sbSQL.ToString, Me.ConnectionString)

            If Not dtResult Is Nothing Then
                If dtResult.Rows.Count > 0 Then
                    If Not IsDBNull(dtResult.Rows(0)(0)) Then
                        ' The column value is converted implicitly to Date on return.
                        Return dtResult.Rows(0)(0)
                    Else
                        Return New Date(1900, 1, 1)
                    End If

                End If
            End If

            ' A fixed early date stands for "no layout found", so callers compare dates without
            ' testing for Nothing.
            Return New Date(1900, 1, 1)


        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al obtener el objeto a partir de los datos usados en el control.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Obtiene un Objeto de la clase de entidad <see cref="EntityObjects.InternalBooks.CLS_eControlLayout_Info">CLS_eControlLayout_Info</see> a partir de un control de forma
    ''' </summary>
    ''' <param name="FormName">Nombre del form</param>
    ''' <param name="LayoutName">Nombre del grid</param>
    ''' <param name="ExtraKey">Clave extra del grid (opcional)</param>
    ''' <returns>Retorna un objeto de la clase <see cref="EntityObjects.InternalBooks.CLS_eControlLayout_Info">CLS_eControlLayout_Info</see>. Si no no se encontró el objeto devuelve Nothing</returns>
    ''' <remarks></remarks>
    Public Function GetUserLayout(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As EntityObjects.InternalBooks.CLS_eControlLayout_Info
        Try
            Dim HeaderTableName As String _
                = New CLS_MAESTRA() With {
            .ConnectionString = Me.ConnectionString
        }.GetHeaderTableName("eControlLayout")

            If String.IsNullOrWhiteSpace(HeaderTableName) Then _
                Throw New Exception(String.Format("No pudo obtenerse el nombre de la tabla HEADER del libro ({0})", "eControlLayout"))

            Dim sbSQL As New StringBuilder
            sbSQL.AppendFormat("SELECT * FROM {0} ", HeaderTableName)
            ' The user layout must match the login exactly; the value is quoted after doubling any
            ' apostrophes.
            sbSQL.AppendFormat("WHERE UserLogin='{0}' ", EscapeSqlText(UserLogin))
            sbSQL.AppendFormat("AND {0}=0 ", "IsDefault")
            sbSQL.AppendFormat("AND {0}='{1}' ", "FormName", EscapeSqlText(FormName))
            sbSQL.AppendFormat("AND {0}='{1}' ", "LayoutName", EscapeSqlText(LayoutName))
            If Not String.IsNullOrWhiteSpace(ExtraKey) Then
                sbSQL.AppendFormat("AND {0}='{1}' ", "ExtraKey", EscapeSqlText(ExtraKey))
            End If

            Dim dtResult As DataTable _
                = SqlHelper.ExecuteDatatable(sbSQL.ToString, Me.ConnectionString)

            If Not dtResult Is Nothing Then
                If dtResult.Rows.Count > 0 Then
                    Return GetEntityFromRow(dtResult.Rows(0))
                End If
            End If

            Return Nothing

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al obtener el objeto a partir de los datos usados en el control.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function


    ''' <summary>
    ''' Obtiene un Objeto de la clase de entidad <see cref="EntityObjects.InternalBooks.CLS_eControlLayout_Info">CLS_eControlLayout_Info</see> a partir de un objeto recordset 
    ''' </summary>
    ''' <param name="dr">Datarow origen</param>
    ''' <returns>Retorna un objeto de la clase <see cref="EntityObjects.InternalBooks.CLS_eControlLayout_Info">CLS_eControlLayout_Info</see>. Si el datarow es Nothing, retorna Nothing</returns>
    ''' <remarks></remarks>
    Private Function GetEntityFromRow(ByVal dr As DataRow) As EntityObjects.InternalBooks.CLS_eControlLayout_Info
        Try
            ' A Nothing row gives Nothing rather than an empty entity.
            If dr Is Nothing Then
                Return Nothing
            End If

            Dim ReturnValue As New EntityObjects.InternalBooks.CLS_eControlLayout_Info()
            With ReturnValue
                ' DBNull columns are skipped, so the matching property keeps the value the new
                ' entity starts with.
                If Not IsDBNull(dr("Id")) Then .Id = dr("Id")
                If Not IsDBNull(dr("FormName")) Then .FormName = dr("FormName")
                If Not IsDBNull(dr("LayoutName")) Then .LayoutName = dr("LayoutName")
                If Not IsDBNull(dr("ExtraKey")) Then .ExtraKey = dr("ExtraKey")
                If Not IsDBNull(dr("LayoutXml")) Then .LayoutXml = dr("LayoutXml")
                If Not IsDBNull(dr("IsDefault")) Then .IsDefault = dr("IsDefault")
                If Not IsDBNull(dr("UserLogin")) Then .UserLogin = dr("UserLogin")
            End With

            Return ReturnValue

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al obtener el registro a partir de un datarow.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function
#End Region

#Region "Create"

    ''' <summary>
    ''' Inserta el objeto en el sistema de base de datos
    ''' </summary>
    ''' <param name="EntityObject">Objeto a insertar</param>
    ''' <returns>Retorna un entero indicando el id del nuevo objeto. De lo contrario, retorna 0</returns>
    ''' <remarks></remarks>
    Public Function Insert(ByVal EntityObject As EntityObjects.InternalBooks.CLS_eControlLayout_Info) As Integer
        Try
            If Not EntityObject Is Nothing Then
                ' The book name, not the table name, is passed, and the insert works from the
                ' field list built by ParseFieldsFromObject.
                Return InsertinBook("eControlLayout", _
                                   ParseFieldsFromObject(EntityObject), _
                                   Nothing, _
                                   Me.ConnectionString)
            End If

            ' This is reached only when EntityObject is Nothing. The catch below wraps it, so the
            ' message arrives nested inside the insert error text.
            Throw New Exception("El objeto de entidad no puede ser Nothing.")

        Catch ex As Exception
            Dim ErrorMessage As String = String.Format("Ocurrió un error al insertar el registro.<BR/>Detalles: {0}", ex.Message)
            Console.WriteLine(ErrorMessage)
            Throw New Exception(ErrorMessage)
        End Try
    End Function

#End Region

#Region "Update"
    ''' <summary>
    ''' Actualiza el objeto en el sistema de base de datos
    ''' </summary>
    ''' <param name="EntityObject">Objeto a actualizar</param>
    ''' <returns>Retorna un entero indicando el número de registros afectados</returns>
    ''' <remarks></remarks>
    Public Function Update(ByVal EntityObject As EntityObjects.InternalBooks.CLS_eControlLayout_Info) As Integer
        Try
            If Not EntityObject Is Nothing Then
                ' The row is chosen by EntityObject.Id. Id is not part of the field list, so it is
                ' never rewritten.
                Return UpdateinBook(
                    "eControlLayout",
                    ParseFieldsFromObject(EntityObject),
                    Nothing,
                    EntityObject.Id,
                    ConnectionString
                    )
            End If

            ' This is reached only when EntityObject is Nothing and is rewrapped by the catch
            ' below.
            Throw New Exception("El objeto de entidad no puede ser Nothing.")

        Catch ex As Exception
            Dim ErrorMessage As String = String.Format("Ocurrió un error al actualizar el registro.<BR/>Detalles: {0}", ex.Message)
            Console.WriteLine(ErrorMessage)
            Throw New Exception(ErrorMessage)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Parsea un objeto eControlLayout a un objeto de campos 
    ''' </summary>
    ''' <param name="EntityObject">Objeto origen</param>
    ''' <returns>Retorna un objeto List(Of CLS_FieldValues) </returns>
    ''' <remarks></remarks>
    Private Function ParseFieldsFromObject(ByVal EntityObject As EntityObjects.InternalBooks.CLS_eControlLayout_Info) As List(Of CLS_FieldValues)
        ' Builds the field list shared by Insert and Update. Both write exactly the same columns.
        Try
            'Para pasar nothing a un row de la BD se debe hacer lo siguiente: 
            '1. CAMPOS NUMEROS: Parsearlos al tipo de dato original. Ej dim varInteger as nothing, integer
            '2. CAMPOS NUMÉRICOS: Parsearlos al tipo de dato original. Ej dim varDecimal as nothing, decimal
            '3. CAMPOS DE TEXTO: Parsearlos a String. Ej. Dim varString as Nothing, string  
            '4. CAMPOS DE FECHA: Colocar la fecha mínima. Ej. Dim varDate as # 1/1/1753#  
            Dim cmdParams As New List(Of CLS_FieldValues)
            Dim dteMinima As New Date(1753, 1, 1)

            With EntityObject
                ' FormName, LayoutName and ExtraKey are sent with the Clave field type.
                cmdParams.Add(New CLS_FieldValues("FormName", .FormName, FieldType.Clave))
                cmdParams.Add(New CLS_FieldValues("LayoutName", .LayoutName, FieldType.Clave))
                cmdParams.Add(New CLS_FieldValues("ExtraKey", .ExtraKey, FieldType.Clave))
                cmdParams.Add(New CLS_FieldValues("LayoutXml", .LayoutXml, FieldType.Texto))
                ' The Boolean is sent as the text "Si" or "No" because the field type is SiNo.
                cmdParams.Add(New CLS_FieldValues("IsDefault", If(.IsDefault, "Si", "No"), FieldType.SiNo))
                cmdParams.Add(New CLS_FieldValues("UserLogin", .UserLogin, FieldType.Clave))
                cmdParams.Add(New CLS_FieldValues("last_refresh_date", Now, FieldType.Fecha))
            End With

            Return cmdParams
        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al tratar de obtener los valores de los campos.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Doubles every apostrophe so the value can sit inside a single-quoted SQL literal. For
    ''' example, a'b becomes a''b. Nothing is returned as Nothing, which String.Format writes as
    ''' empty text.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal Value As String) As String
        If Value Is Nothing Then Return Nothing
        Return Value.Replace("'", "''")
    End Function

#Region "Get Custom Values"
    ''' <summary>
    ''' Obtiene un objeto de la clase de entidad
    ''' </summary>
    ''' <param name="FormName" ></param>
    ''' <param name="LayoutName" ></param>
    ''' <param name="ExtraKey"></param>
    ''' <returns>Retorna un Int valor con el Id de la tabla del registro buscado. Si no existe retorna 0</returns>
    ''' <remarks></remarks>
    Public Function GetDefaultLayoutId(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
        Try
            Dim HeaderTableName As String _
                = New CLS_MAESTRA() With {
            .ConnectionString = Me.ConnectionString
        }.GetHeaderTableName("eControlLayout")


            If String.IsNullOrWhiteSpace(HeaderTableName) Then _
                Throw New Exception(String.Format("No pudo obtenerse el nombre de la tabla HEADER del libro ({0})", "eControlLayout"))

            Dim sbSQL As New StringBuilder
            sbSQL.AppendFormat("SELECT Id FROM {0} ", HeaderTableName)
            sbSQL.AppendFormat("WHERE {0}=1 ", "IsDefault")
            sbSQL.AppendFormat("AND {0}='{1}' ", "FormName", EscapeSqlText(FormName))
            sbSQL.AppendFormat("AND {0}='{1}' ", "LayoutName", EscapeSqlText(LayoutName))
            If Not String.IsNullOrWhiteSpace(ExtraKey) Then
                sbSQL.AppendFormat("AND {0}='{1}' ", "ExtraKey", EscapeSqlText(ExtraKey))
            End If

            ' ExecuteScalar yields the Id of the first matching row, if there is one.
            Dim result_id As Object _
                = SqlHelper.ExecuteScalar(sbSQL.ToString, Me.ConnectionString)

            ' Nothing and DBNull are tested before CInt, and AndAlso stops at the first failure,
            ' so CInt never sees them. A non-numeric, zero or negative result gives 0, the value
            ' that means "not found".
            If Not result_id Is Nothing AndAlso Not IsDBNull(result_id) AndAlso IsNumeric(result_id) AndAlso CInt(result_id) > 0 Then
                Return CInt(result_id)
            Else
                Return 0
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al obtener el el Id de un objeto por FormName, LayoutName y ExtraKey.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Obtiene un objeto de la clase de entidad
    ''' </summary>
    ''' <returns>Retorna un Int valor con el Id de la tabla del registro buscado. Si no existe retorna 0</returns>
    ''' <remarks></remarks>
    Public Function GetUserLayoutId(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
        Try
            Dim HeaderTableName As String _
                = New CLS_MAESTRA() With {
            .ConnectionString = Me.ConnectionString
        }.GetHeaderTableName("eControlLayout")

            If String.IsNullOrWhiteSpace(HeaderTableName) Then _
                Throw New Exception(String.Format("No pudo obtenerse el nombre de la tabla HEADER del libro ({0})", "eControlLayout"))

            Dim sbSQL As New StringBuilder
            sbSQL.AppendFormat("SELECT Id FROM {0} ", HeaderTableName)
            ' The user's login is matched together with IsDefault=0, so the default layout is
            ' never returned here even for the same form and grid.
            sbSQL.AppendFormat("WHERE UserLogin='{0}' ", EscapeSqlText(UserLogin))
            sbSQL.AppendFormat("AND {0}=0 ", "IsDefault")
            sbSQL.AppendFormat("AND {0}='{1}' ", "FormName", EscapeSqlText(FormName))
            sbSQL.AppendFormat("AND {0}='{1}' ", "LayoutName", EscapeSqlText(LayoutName))
            If Not String.IsNullOrWhiteSpace(ExtraKey) Then
                sbSQL.AppendFormat("AND {0}='{1}' ", "ExtraKey", EscapeSqlText(ExtraKey))
            End If

            Dim result_id As Object _
                = SqlHelper.ExecuteScalar(sbSQL.ToString, Me.ConnectionString)

            ' This uses the same checks as the default lookup, so 0 always means that no usable Id
            ' was found.
            If Not result_id Is Nothing AndAlso Not IsDBNull(result_id) AndAlso IsNumeric(result_id) AndAlso CInt(result_id) > 0 Then
                Return CInt(result_id)
            Else
                Return 0
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al obtener el el Id de un objeto por UserLogin, FormName, LayoutName y ExtraKey.<BR/>Detalles: {0}", ex.Message))
        End Try
    End Function
#End Region
#End Region

End Class
End Namespace
