' Reads and writes records of the integrator configuration book, using a connection string that
' comes from the global configuration or is set by the caller. Each read first asks CLS_MAESTRA
' for the book's header table name and runs a formatted query through SqlHelper. It then maps the
' first row into a CLS_IntegratorConfig_Info and loads that record's pages and subsets by its key,
' using the same connection string. Writes turn the entity into a list of field values and pass it
' to Functions.InsertinBook or UpdateinBook, and deletion is an update that negates the stored Id.
' Each public function catches failures and rethrows a new Exception whose text comes from
' VariablesExcepciones.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' DataAccessLayer del libro de Configuración del Integrador
''' </summary>
''' <remarks></remarks>
Public Class CLS_IntegratorConfig_DAL
    ''' <summary>
    ''' Nombre del libro
    ''' </summary>
    Public Const BookName As String = "eIntegratorConfig"

    ''' <summary>
    ''' Crea un nuevo objeto DAL
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' ConnectionString is filled only when a global configuration exists and its system
        ' connection string is not empty. Otherwise it stays Nothing, and the caller must set it
        ' before any data call, since every query and every helper DAL in this class receives this
        ' value.
        If Not EVRERA.GLOBAL.CONFIG Is Nothing AndAlso Not String.IsNullOrEmpty(EVRERA.GLOBAL.CONFIG.SystemConnectionString) Then
            Me.ConnectionString = EVRERA.GLOBAL.CONFIG.SystemConnectionString
        End If
    End Sub

    ''' <summary>
    ''' Cadena de conexión a la base de datos
    ''' </summary>
    Public Property ConnectionString As String

    ''' <summary>
    ''' Devuelve los valores de un objeto del Libro de Configuración del Integrador
    ''' </summary>
    ''' <param name="Id">Identificador del registro</param>
    ''' <returns>Objeto del Libro de Configuración del Integrador</returns>
    ''' <remarks></remarks>
    Public Function GetIntegratorConfig(ByVal Id As Int32) As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info
        Try
            ' The header table name is looked up on every call. If no header table is found for
            ' the book, the method stops here with the NotHeaderInBook message, which the Catch
            ' below wraps again.
            Dim NombreTablaEncabezado As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            If String.IsNullOrWhiteSpace(NombreTablaEncabezado) Then Throw New Exception(String.Format(VariablesExcepciones.NotHeaderInBook, BookName))
            ' The Id is formatted straight into the SelectFrom_w template together with the table
            ' name. Being an Int32, it needs no quote doubling, unlike the key overload.
            Dim Tabla As DataTable = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(VariablesDeReporteria.SelectFrom_w, NombreTablaEncabezado, Id), ConnectionString)
            If Tabla IsNot Nothing Then
                If Tabla.Rows.Count > 0 Then
                    ' Only the first returned row is mapped, and any further rows are ignored.
                    Dim Objeto As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info = FillEntityObjectFromDataRow(Tabla.Rows(0))
                    ' Pages and subsets are looked up by Key, not by Id. A record whose key column
                    ' was DBNull therefore passes the entity's default Key to both lookups. Each
                    ' helper DAL gets this instance's ConnectionString.
                    Objeto.Pages = New CLS_IntegratorPage_DAL With {.ConnectionString = ConnectionString}.GetPages(Objeto.Key)
                    Objeto.Subsets = New CLS_IntegratorSubset_DAL With {.ConnectionString = ConnectionString}.GetSubsets(Objeto.Key)
                    Return Objeto
                Else
                    ' Nothing means no record matched. Delete relies on this to skip its update.
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Only the inner message is carried into the new exception, so the original exception
            ' object is not attached to it.
            Throw New Exception(String.Format(VariablesExcepciones.CatchExceptionById, ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Devuelve los valores de un objeto del Libro de Configuración del Integrador
    ''' </summary>
    ''' <param name="ConfigurationKey">Clave de Integrador</param>
    ''' <returns>Objeto del Libro de Configuración del Integrador</returns>
    ''' <remarks></remarks>
    Public Function GetIntegratorConfig(ByVal ConfigurationKey As String) As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info
        Try
            Dim NombreTablaEncabezado As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            If String.IsNullOrWhiteSpace(NombreTablaEncabezado) Then Throw New Exception(String.Format(VariablesExcepciones.NotHeaderInBook, BookName))
            ' A null key becomes an empty string, and each single quote is doubled before the key
            ' is placed into the SelectFrom_u template. For example, A'B becomes A''B.
            Dim Tabla As DataTable = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(VariablesDeReporteria.SelectFrom_u, NombreTablaEncabezado, If(ConfigurationKey, String.Empty).Replace("'", "''")), ConnectionString)
            If Tabla IsNot Nothing Then
                If Tabla.Rows.Count > 0 Then
                    ' From here the flow is the same as in the Id overload: map the first row,
                    ' then attach pages and subsets by key.
                    Dim Objeto As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info = FillEntityObjectFromDataRow(Tabla.Rows(0))
                    Objeto.Pages = New CLS_IntegratorPage_DAL With {.ConnectionString = ConnectionString}.GetPages(Objeto.Key)
                    Objeto.Subsets = New CLS_IntegratorSubset_DAL With {.ConnectionString = ConnectionString}.GetSubsets(Objeto.Key)
                    Return Objeto
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(VariablesExcepciones.CatchExceptionById, ex.Message))
        End Try
    End Function

    ''' <summary>
    '''  Obtiene él ID perteneciente a la clave proporcionada
    ''' </summary>
    ''' <param name="ConfigurationKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetId(ByVal ConfigurationKey As String) As Integer
        Try
            Dim NombreTablaEncabezado As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            If String.IsNullOrWhiteSpace(NombreTablaEncabezado) Then Throw New Exception(String.Format(VariablesExcepciones.NotHeaderInBook, BookName))
            ' Uses the SelectFrom_u_eq_S template, with the same null handling and quote doubling
            ' as the key overload of GetIntegratorConfig.
            Dim Tabla As DataTable = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(VariablesDeReporteria.SelectFrom_u_eq_S, NombreTablaEncabezado, If(ConfigurationKey, String.Empty).Replace("'", "''")), ConnectionString)
            If Tabla IsNot Nothing Then
                If Tabla.Rows.Count > 0 Then
                    ' The Id cell is turned into text and then converted back to Integer by the
                    ' function's return type. For example, a cell holding 42 gives "42" and then
                    ' 42. A cell whose text is not a number fails this conversion and ends up in
                    ' the Catch.
                    Return Tabla.Rows(0)(VariablesInternalBooks.Field.Id).ToString()
                Else
                    ' Zero is returned when no record has this key. SaveBindingProcessButtons
                    ' likewise treats an Id of zero or less as no stored record.
                    Return 0
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(VariablesExcepciones.GetIdCatchException, ex.Message))
        End Try
    End Function


    ''' <summary>
    ''' Devuelve un objeto de IntegratorConfig a partir de un DataRow
    ''' </summary>
    ''' <param name="Row">DataRow que se convertirá en objeto</param>
    ''' <returns>Objeto de IntegratorConfig</returns>
    ''' <remarks></remarks>
    Private Function FillEntityObjectFromDataRow(ByVal Row As DataRow) As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info
        Try
            ' A null row yields Nothing rather than an empty entity.
            If Row Is Nothing Then Return Nothing
            Dim Objeto As New EntityObjects.InternalBooks.CLS_IntegratorConfig_Info

            With Objeto
                ' Each column is copied only when it is not DBNull, so a null column leaves that
                ' property at whatever the entity's constructor set. Columns are read by literal
                ' name, so a missing column makes the DataRow indexer throw, and the Catch wraps
                ' that. Values reach each property through implicit conversion to its type.
                If Not IsDBNull(Row("Id")) Then .Id = Row("Id")
                ' Reading uses these literal column names, while GetFieldsValues writes through
                ' VariablesInternalBooks constants. A renamed column has to change in both places
                ' for a value to survive a save and reload.
                If Not IsDBNull(Row("EK_EIntegratorConfig")) Then .Key = Row("EK_EIntegratorConfig")
                If Not IsDBNull(Row("EN_EIntegratorConfig")) Then .Name = Row("EN_EIntegratorConfig")
                If Not IsDBNull(Row("ED_EIntegratorConfig")) Then .Description = Row("ED_EIntegratorConfig")
                If Not IsDBNull(Row("EO_EIntegratorConfig")) Then .ShowEmailButton = Row("EO_EIntegratorConfig")
                If Not IsDBNull(Row("EO_IsSummary")) Then .SummaryTypeNum = Row("EO_IsSummary")
                If Not IsDBNull(Row("EO_UseSchedule")) Then .UseSchedule = Row("EO_UseSchedule")
                If Not IsDBNull(Row("EC_Book")) Then .BookName = Row("EC_Book")
                If Not IsDBNull(Row("EC_View")) Then .ViewKey = Row("EC_View")
                If Not IsDBNull(Row("EC_EProcessSchedule")) Then .ScheduleKey = Row("EC_EProcessSchedule")
                If Not IsDBNull(Row("EN_EIdProcesadorAlta")) Then .AddProcessId = Row("EN_EIdProcesadorAlta")
                If Not IsDBNull(Row("EN_EIdProcesadorEdicion")) Then .EditProcessId = Row("EN_EIdProcesadorEdicion")
                If Not IsDBNull(Row("EN_EIdProcesadorBaja")) Then .DeleteProcessId = Row("EN_EIdProcesadorBaja")
                If Not IsDBNull(Row("EN_ERefreshDataEvery")) Then .RefreshDataTime = Row("EN_ERefreshDataEvery")
            End With
            Return Objeto
        Catch ex As Exception
            Throw New Exception(String.Format(VariablesExcepciones.FillEntityObjectFromDataRowNotBuild, ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Inserta un registro en el Libro de Configuración del Integrador a partir de un Objeto
    ''' </summary>
    ''' <param name="EntityObject">Objeto que se insertará</param>
    ''' <returns>El identificador del registro</returns>
    ''' <remarks></remarks>
    Public Function Insert(ByVal EntityObject As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info) As Integer
        Try
            If Not EntityObject Is Nothing Then
                ' The entity's Id is not among the values sent, and the new record's identifier is
                ' whatever InsertinBook returns. The third argument is Nothing here and in every
                ' UpdateinBook call of this class.
                Return Functions.InsertinBook(BookName, GetFieldsValues(EntityObject), Nothing, ConnectionString)
            Else
                ' The null check throws inside the Try. A null entity is therefore reported
                ' through the same console line and wrapped message as a database failure.
                Throw New Exception(VariablesExcepciones.NullOrEmptyEntityObjectToDB)
            End If
        Catch ex As Exception
            ' The message goes to the console before the new exception is thrown, so it appears
            ' even if a caller swallows the exception.
            System.Console.WriteLine(String.Format(VariablesExcepciones.DataAccessEntityObjectInsertCatchException, ex.Message))
            Throw New Exception(String.Format(VariablesExcepciones.DataAccessEntityObjectInsertCatchException, ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Actualiza un registro en el Libro de Configuración del Integrador a partir de un Objeto
    ''' </summary>
    ''' <param name="EntityObject">Objeto que se actualizará</param>
    ''' <returns>El identificador del registro</returns>
    ''' <remarks></remarks>
    Public Function Update(ByVal EntityObject As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info) As Integer
        Try
            If Not EntityObject Is Nothing Then
                ' All thirteen mapped fields are rewritten, so any property left unset on the
                ' entity overwrites the stored value. The target row is chosen by EntityObject.Id.
                Return Functions.UpdateinBook(BookName, GetFieldsValues(EntityObject), Nothing, EntityObject.Id, ConnectionString)
            Else
                Throw New Exception(VariablesExcepciones.NullOrEmptyEntityObjectToDB)
            End If
        Catch ex As Exception
            System.Console.WriteLine(String.Format(VariablesExcepciones.DataAccessEntityObjectUpdateCatchException, ex.Message))
            Throw New Exception(String.Format(VariablesExcepciones.DataAccessEntityObjectUpdateCatchException, ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Elimina un registro del Libro de Configuración del Integrador
    ''' </summary>
    ''' <param name="ConfigurationKey">Clave del registro que se desea eliminar</param>
    ''' <returns>El identificador del registro eliminado</returns>
    ''' <remarks></remarks>
    Public Function Delete(ByVal ConfigurationKey As String) As Integer
        Try
            ' The record is located by key first, so that its numeric Id is known for the update.
            Dim Objeto As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info = GetIntegratorConfig(ConfigurationKey)
            ' When no record matches, the If body is skipped and the function falls through,
            ' returning the Integer default of 0.
            If Not Objeto Is Nothing Then
                Dim FieldValues As New List(Of Common.DataLayer.CLS_FieldValues)
                ' Deletion is an update that stores the negated Id in the Id field. For example,
                ' the row with Id 42 is targeted and gets Id -42. Only this single field is sent.
                FieldValues.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.Field.Id, CStr(-Objeto.Id), ModEnums.FieldType.Numero))
                Return Functions.UpdateinBook(BookName, FieldValues, Nothing, Objeto.Id, ConnectionString)
            End If
        Catch ex As Exception
            System.Console.WriteLine(String.Format(VariablesExcepciones.DataAccessEntityObjectDeleteCatchException, ex.Message))
            Throw New Exception(String.Format(VariablesExcepciones.DataAccessEntityObjectDeleteCatchException, ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Devuelve una Lista de Campos y Valores filtrados a partir de un Objeto
    ''' </summary>
    ''' <param name="EntityObject">Objeto a partir del cual se obtendrán los campos</param>
    ''' <returns>Lista de campos y valores para hacer deserialización</returns>
    ''' <remarks></remarks>
    Private Function GetFieldsValues(ByVal EntityObject As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info) As List(Of Common.DataLayer.CLS_FieldValues)
        ' The list order and field types define what the book functions write: Clave for keys,
        ' Texto for text, SiNo for the three flag fields, and Numero for the process ids and the
        ' refresh time.
        Dim Lista As New List(Of Common.DataLayer.CLS_FieldValues)
        Try
            With EntityObject
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.Field.Clave, .Key, ModEnums.FieldType.Clave))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.Field.Nombre, .Name, ModEnums.FieldType.Texto))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.Field.Descripcion, .Description, ModEnums.FieldType.Texto))
                ' Non-text properties are converted with CStr, so the stored text is whatever CStr
                ' produces for each property's type.
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.ShowEmailButton, CStr(.ShowEmailButton), ModEnums.FieldType.SiNo))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.SummaryTypeNum, CStr(.SummaryTypeNum), ModEnums.FieldType.SiNo))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.UseSchedule, CStr(.UseSchedule), ModEnums.FieldType.SiNo))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.Book, .BookName, ModEnums.FieldType.Clave))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.View, .ViewKey, ModEnums.FieldType.Clave))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.Schedule, .ScheduleKey, ModEnums.FieldType.Clave))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.AddProcessId, CStr(.AddProcessId), ModEnums.FieldType.Numero))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.EditProcessId, CStr(.EditProcessId), ModEnums.FieldType.Numero))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.DeleteProcessId, CStr(.DeleteProcessId), ModEnums.FieldType.Numero))
                Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.RefreshDataTime, CStr(.RefreshDataTime), ModEnums.FieldType.Numero))
            End With
            Return Lista
        Catch ex As Exception
            Throw New Exception(String.Format(VariablesExcepciones.GetFieldsValuesNotBuild, ex.Message))
        End Try
    End Function

#Region "ReportesGenericos"

    ''' <summary>
    ''' Obtiene un DataTable del reporte simplificado del Libro de Configuración del Integrador
    ''' </summary>
    ''' <returns>DataTable del Libro de Configuración del Integrador codificado</returns>
    ''' <remarks></remarks>
    Public Function GetSimpleReport() As DataTable
        Try
            Dim NombreTablaEncabezado As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            ' Here only a null or empty name is rejected, and the message used is
            ' NullOrEmptyHeaderTable instead of NotHeaderInBook.
            If String.IsNullOrEmpty(NombreTablaEncabezado) Then Throw New Exception(String.Format(VariablesExcepciones.NullOrEmptyHeaderTable, BookName))
            'Consulta
            Dim sQuery As New System.Text.StringBuilder()
            ' The query is assembled in four appended lines from VariablesDeReporteria templates.
            ' The first receives the Id field, the second the key, name and description fields,
            ' the third the header table name, and the last the Id field again for ordering.
            sQuery.AppendLine(String.Format(VariablesDeReporteria.SelectSinGenerico_Alias, VariablesInternalBooks.Field.Id))
            sQuery.AppendLine(String.Format(VariablesDeReporteria.InnerJoinDosCampos_3_Alias, VariablesInternalBooks.Field.Clave, VariablesInternalBooks.Field.Nombre, VariablesInternalBooks.Field.Descripcion))
            sQuery.AppendLine(String.Format(VariablesDeReporteria.Plantilla_FROM_NombreTabla_INNER, NombreTablaEncabezado))
            sQuery.AppendLine(String.Format(VariablesDeReporteria.ORDER_BY, VariablesInternalBooks.Field.Id))
            Dim Tabla = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sQuery.ToString, ConnectionString)
            ' If the helper returns Nothing, the function falls through and returns Nothing.
            If Tabla IsNot Nothing Then
                Return Tabla
            End If
        Catch ex As Exception
            System.Console.WriteLine(String.Format(VariablesExcepciones.GetSimpleReportCatchException, ex.Message))
            Throw New Exception(String.Format(VariablesExcepciones.GetSimpleReportCatchException, ex.Message))
        End Try
    End Function

#End Region

#Region "Métodos Integrador"
    ''' <summary>
    ''' Writes only the three process identifiers of an existing record and sends no other fields,
    ''' so the rest of the stored values are left as they are.
    ''' </summary>
    Public Function SaveBindingProcessButtons(ByVal EntityObject As EntityObjects.InternalBooks.CLS_IntegratorConfig_Info) As Integer
        Try
            If Not EntityObject Is Nothing Then
                ' A record without a positive Id is treated as not yet saved, and the function
                ' returns 0 without touching the database.
                If EntityObject.Id <= 0 Then
                    Return 0
                Else
                    Dim Lista As New List(Of Common.DataLayer.CLS_FieldValues)
                    With EntityObject
                        Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.AddProcessId, CStr(.AddProcessId), ModEnums.FieldType.Numero))
                        Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.EditProcessId, CStr(.EditProcessId), ModEnums.FieldType.Numero))
                        Lista.Add(New Common.DataLayer.CLS_FieldValues(VariablesInternalBooks.IntegratorConfig.DeleteProcessId, CStr(.DeleteProcessId), ModEnums.FieldType.Numero))
                    End With
                    Return Functions.UpdateinBook(BookName, Lista, Nothing, EntityObject.Id, ConnectionString)
                End If
            Else
                ' A null entity is rejected and wrapped with the SaveBindingProcessButtons
                ' message, like database errors. Unlike Insert and Update, nothing is written to
                ' the console.
                Throw New Exception(VariablesExcepciones.NullOrEmptyEntityObjectToDB)
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(VariablesExcepciones.SaveBindingProcessButtonsCatchException, ex.Message))
        End Try
    End Function
#End Region

End Class
End Namespace
