Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.EVRERA.DataAccess

Partial Public Class xBook
#Region "    SECTION: VALIDACION DE CAMPOS OBLIGATORIOS"
    ''' <summary>
    ''' Checks the document type chosen in "ComboTipoDocto" against the configuration for the
    ''' current book header. An empty type passes without any query. A type with no configured row
    ''' shows a message and fails. An exception shows its text and still returns True. The
    ''' parameters have no declared type, so member access on a is late-bound, and b is not read.
    ''' </summary>
    Private Shared Function CheckBookDocument(ByVal a, ByVal b) As Boolean
        Try
            Dim sTipoDocto = a.Controles.ValorActual("ComboTipoDocto").ToString.Trim
            Dim sFolioDocto = a.Controles.ValorActual("BusquedaDocumento").ToString.Trim
            If Not sTipoDocto = String.Empty Then
                ' Loads the "EBOOK" book and moves to document 1, so the first row of dtEnc
                ' supplies the header key used in the lookup below.
                Dim o_Doc As New BusinessLayer.CLS_Book_Document(New BusinessLayer.CLS_Book().GetBook("EBOOK"))
                o_Doc.SetNumDocto(1)
                Dim iClvEnc As Integer = o_Doc.dtEnc.Rows(0).Item("clvEncBookV5")

                ' Single quotes in the typed value are doubled before it goes into the query text.
                ' "top 1 1" only tests whether a matching row exists.
                Dim BDS As New DataLayer.Datasets.CLS_BookDataset("EBOOKv5XConfig", String.Format("Select top 1 1 from BookTipoDoctoV5 with (nolock) Where clvEncBookV5='{0}' and tipoDoctoV5='{1}'", sTipoDocto.Replace("'", "''"), iClvEnc))
                ' A missing header table and an empty one are handled the same way: the type
                ' counts as not configured.
                If Not BDS.HeaderTable Is Nothing Then
                    If BDS.HeaderTable.Rows.Count > 0 Then
                        ' "BusquedaDocumento" and "tipodocto" are filled from the found row only
                        ' when the user left the document search blank, so a value already typed
                        ' is kept.
                        If sFolioDocto.Trim = String.Empty Then
                            a.Controles.AgregarChildValor("BusquedaDocumento", BDS.HeaderTable.Rows(0).Item("BusquedaDocumento"))
                            a.Controles.AgregarChildValor("tipodocto", BDS.HeaderTable.Rows(0).Item("tipodocto"))
                        End If
                        Return True
                    Else
                        MsgBox("El Tipo de Documento Seleccionado no ha sido Configurado Verifique en el Modulo de Configuración del EBook", MsgBoxStyle.OkOnly)
                        Return False
                    End If
                Else
                    MsgBox("El Tipo de Documento Seleccionado no ha sido Configurado Verifique en el Modulo de Configuración del EBook", MsgBoxStyle.OkOnly)
                    Return False
                End If
            Else
                Return True
            End If
        Catch exc As Exception
            MsgBox(String.Format("Ocurrió el siguiente error : {0}", exc.Message), MsgBoxStyle.OkOnly)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Validator that passes every time, with the same (a, b) As Boolean signature as the others in
    ''' this region.
    ''' </summary>
    Private Shared Function AcceptAll(ByVal a, ByVal b) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Checks the employee number typed in "BusquedaAF" against the identifier in "IdEmpleadoAF".
    ''' With no identifier, any number other than "0" asks whether to create it. With an identifier,
    ''' the stored numeroEmpleado must match the typed text exactly, or the same question is asked.
    ''' No Try surrounds this method, so parse or query errors reach the caller.
    ''' </summary>
    Private Shared Function ValidateServerName(ByVal a, ByVal b) As Boolean
        Dim oDs As New DataTable
        Dim sEmpleado As String = a.Controles.ValorActual("BusquedaAF").ToString.Trim
        Dim IdEmpleadoAF = a.Controles.ValorActual("IdEmpleadoAF")
        Dim iNumEmpleadoAF As Integer = 0
        ' A Nothing identifier becomes 0. A non-numeric one makes Integer.Parse throw.
        If IdEmpleadoAF Is Nothing Then
            iNumEmpleadoAF = 0
        Else
            iNumEmpleadoAF = Integer.Parse(IdEmpleadoAF.ToString)
        End If

        ' Example: no identifier and "BusquedaAF" equal to "0" returns True without a prompt.
        ' "123" with no identifier shows the create prompt, and answering No returns False.
        If iNumEmpleadoAF = 0 Then
            If sEmpleado <> "0" Then
                If MsgBox(String.Format("El Número de Empleado no Existe ¿Desea Crearlo?"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' A user whose Nivel is 1 may confirm creation directly. For any other level,
                    ' CanOverrideLimit on the same form decides the result.
                    If CType(gUsuario, CLS_ELEMENTO).Nivel <> 1 Then
                        Return CanOverrideLimit(a)
                    Else
                        Return True
                    End If
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End If


        ' The identifier is placed in the query without quotes. By this point it has parsed as a
        ' non-zero Integer.
        oDs = SqlHelper.ExecuteDatatable(String.Format("SELECT numeroEmpleado From Empleados With (nolock) Where numeroEmpleadoRAF={0}", IdEmpleadoAF), CONFIG.SystemConnectionString)
        If Not oDs Is Nothing Then
            If oDs.Rows.Count > 0 Then
                ' No row, or a null numeroEmpleado, falls through to the final False without any
                ' message.
                If Not IsDBNull(oDs.Rows(0).Item(0)) Then
                    If Not oDs.Rows(0).Item(0).ToString = sEmpleado Then
                        If MsgBox(String.Format("El Número de Empleado no Existe ¿Desea Crearlo?"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            If CType(gUsuario, CLS_ELEMENTO).Nivel <> 1 Then
                                Return CanOverrideLimit(a)
                            Else
                                Return True
                            End If
                        Else
                            Return False
                        End If
                    End If
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    Private Shared Function ValidateBookCounters(ByVal a, ByVal b) As Boolean
        Dim iResultado As Integer
        Dim bValido As Boolean = True
        Try
            Dim o_Doc As New BusinessLayer.CLS_Book_Document(New BusinessLayer.CLS_Book().GetBook("EBOOK"))
            o_Doc.SetNumDocto(1)

            Dim sClvOficial As String = a.Controles.ValorActual("ClvOficial").ToString.Trim
            Dim sNum As String = a.Controles.ValorActual("Num").ToString.Trim
            Dim iLinea As Integer = CInt(a.Controles.ValorActual("Linea").ToString.Trim)
            Dim iCantidad As Integer = CInt(a.Controles.ValorActual("Cantidad").ToString.Trim)
            ' An empty cantidadOriginal counts as 0.
            Dim iCantidadOriginal As Integer = CInt(IIf(o_Doc.dtEnc.Rows(0).Item("cantidadOriginal").ToString.Trim = String.Empty, 0, o_Doc.dtEnc.Rows(0).Item("cantidadOriginal").ToString))

            ' Or does not short-circuit, so both comparisons are evaluated. The header cantidad is
            ' compared late-bound.
            If iCantidad = o_Doc.dtEnc.Rows(0).Item("cantidad") Or iCantidad = iCantidadOriginal Then
                iResultado = CInt(SqlHelper.ExecuteScalar(String.Format("SELECT isnull(MAX(lin),0) from Mod_BR_InvTraD With (nolock) Where clvOficial='{0}' and num='{1}'", sClvOficial.Replace("'", "''"), sNum.Replace("'", "''")), CONFIG.SystemConnectionString))
                If iResultado = 0 Then
                    bValido = True
                Else
                    iResultado = CInt(SqlHelper.ExecuteScalar(String.Format("SELECT case when C.tipoFlujo=3 then -1 else 1 end from Mod_BR_InvTraD D With (nolock) inner join cfgdoctos C with (nolock) on C.tipodocto=D.clvOficial Where D.clvOficial='{0}' and D.num='{1}' and D.lin=1", sClvOficial.Replace("'", "''"), sNum.Replace("'", "''")), CONFIG.SystemConnectionString))
                    Dim iCantidadCaptura As Integer
                    ' An empty detail value leaves iCantidadCaptura at 0. That never equals -1 or
                    ' 1, so an empty row fails whenever lines exist.
                    If a.Detalle.RenglonActual.Valor <> String.Empty Then
                        iCantidadCaptura = Convert.ToInt32(a.Detalle.RenglonActual.Valor)
                    End If
                    If iCantidadCaptura = iResultado Then
                        bValido = True
                    Else
                        MsgBox(String.Format("No existe esa existencia en el almacén '{0}' el artículo '{1}'", sNum, sClvOficial), MsgBoxStyle.OkOnly)
                        bValido = False
                    End If
                End If
            End If

        Catch exc As Exception
            MsgBox(String.Format("Ocurrió el siguiente error : {0}", exc.Message), MsgBoxStyle.OkOnly)
        End Try

        Return bValido
    End Function
    ''' <summary>
    ''' Reads the target database name from the first ConfiguracionEBook row. Then it counts rows
    ''' for "Documento" in BookDocumentosV5 in that database. An unknown document is valid. A known
    ''' one must have the current detail row equal to its number of BookPartidasV5 rows. Errors show
    ''' a message and return True.
    ''' </summary>
    Private Shared Function ValidateDocumentEntries(ByVal a, ByVal b) As Boolean
        Dim sDocumento As String
        Dim iConteo As Integer
        Dim bValido As Boolean = True
        Dim oDs As New DataTable
        Dim sBaseDatos As String = String.Empty
        Try
            sDocumento = a.Controles.ValorActual("Documento").ToString.Trim
            oDs = SqlHelper.ExecuteDatatable("SELECT TOP 1 baseDatos FROM ConfiguracionEBook With (nolock)", CONFIG.SystemConnectionString)
            If Not oDs Is Nothing Then
                ' A blank or missing configuration row leaves sBaseDatos empty, and that empty
                ' name is still put into the qualified table names below.
                If oDs.Rows.Count > 0 AndAlso oDs.Rows(0).Item("baseDatos").ToString.Trim <> String.Empty Then
                    sBaseDatos = oDs.Rows(0).Item("baseDatos").ToString.Trim
                End If
            End If

            iConteo = CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM {0}.dbo.BookDocumentosV5 With (nolock) Where documento='{1}'", sBaseDatos, sDocumento.Replace("'", "''")), CONFIG.SystemConnectionString))
            If iConteo = 0 Then
                bValido = True
            Else
                iConteo = CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM {0}.dbo.BookPartidasV5 With (nolock) Where documento='{1}'", sBaseDatos, sDocumento.Replace("'", "''")), CONFIG.SystemConnectionString))
                Dim iPartidas As Integer
                If a.Detalle.RenglonActual.Valor <> String.Empty Then
                    iPartidas = Convert.ToInt32(a.Detalle.RenglonActual.Valor)
                End If
                ' Example: 3 stored partidas and a detail value of "3" is valid. A value of "2",
                ' or an empty row (which counts as 0), shows the mismatch message and fails.
                If iPartidas = iConteo Then
                    bValido = True
                Else
                    MsgBox(String.Format("El número de partidas del documento '{0}' no coincide, verifique.", sDocumento), MsgBoxStyle.OkOnly)
                    bValido = False
                End If
            End If
        Catch exc As Exception
            MsgBox(String.Format("Ocurrió el siguiente error : {0}", exc.Message), MsgBoxStyle.OkOnly)
        End Try
        Return bValido
    End Function
    ''' <summary>
    ''' Looks up "Licencia" in BookLicenciasV5 in the configured database, and makes the control
    ''' read-only when the license is found. Both branches and the error path return True, so this
    ''' never blocks the user. It only changes whether the field can be edited.
    ''' </summary>
    Private Shared Function CheckLicenseLock(ByVal a, ByVal b) As Boolean
        Dim sLicencia As String
        Dim bResultado As Boolean = True
        Dim oDs As New DataTable
        Dim sBaseDatos As String = String.Empty
        Try
            sLicencia = a.Controles.ValorActual("Licencia").ToString.Trim
            oDs = SqlHelper.ExecuteDatatable("SELECT TOP 1 baseDatos FROM ConfiguracionEBook With (nolock)", CONFIG.SystemConnectionString)
            If Not oDs Is Nothing Then
                If oDs.Rows.Count > 0 AndAlso oDs.Rows(0).Item("baseDatos").ToString.Trim <> String.Empty Then
                    sBaseDatos = oDs.Rows(0).Item("baseDatos").ToString.Trim
                End If
            End If

            If CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM {0}.dbo.BookLicenciasV5 With (nolock) Where licencia='{1}'", sBaseDatos, sLicencia.Replace("'", "''")), CONFIG.SystemConnectionString)) = 0 Then
                bResultado = True
            Else
                a.Controles.SetReadOnlyControl("Licencia", True)
                bResultado = True
            End If
        Catch exc As Exception
            MsgBox(String.Format("Ocurrió el siguiente error : {0}", exc.Message), MsgBoxStyle.OkOnly)
        End Try
        Return bResultado
    End Function
    ''' <summary>
    ''' Loads the project list and finds the project whose Id matches "BusquedaAlmacen". It then
    ''' writes that project's EbookDatabase into "BusquedaArticulo". Every match writes the value,
    ''' so the last matching project wins. No match leaves the control unchanged and still returns
    ''' True. Any exception returns False without a message.
    ''' </summary>
    Public Shared Function eFact_ValidaIDAlmacen(ByVal ClientForm, ByVal ClaveControl) As Boolean


        Dim sResultado As Boolean = True

        Try
            Dim sIDProy As String = String.Empty



            Dim proy As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().DeserializeProjects()

            For Each Proyecto In proy
                If Proyecto.Id.ToString = ClientForm.Controles.ValorActual("BusquedaAlmacen").ToString.Trim Then
                    sIDProy = Proyecto.EbookDatabase
                    ClientForm.Controles.AgregarChildValor("BusquedaArticulo", sIDProy)
                End If
            Next

        Catch exc As Exception
            Return False
        End Try
        Return sResultado

    End Function

#End Region

End Class
