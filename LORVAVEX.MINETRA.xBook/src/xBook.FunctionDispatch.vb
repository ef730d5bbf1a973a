' Routes a named advanced function to one of many handler routines and reports whether the action
' is accepted. The caller passes the book object, the sender that raised the action and the
' function name. The Select Case picks exactly one handler and passes it the book and sender, only
' the sender, or nothing, and that handler's Boolean result becomes the return value. The global
' configuration is copied into gConfig before any handler runs.
Imports LORVAVEX.MINETRA.xCore
Imports LORVAVEX.MINETRA.Data
Imports LORVAVEX.EVRERA

Partial Public Class xBook

    Public Shared Function Funcion_Avanzada_(ByVal Book As Object, ByVal sender As Object, ByVal Funcion As String) As Boolean

        ' Defaults to True, so a name that matches no Case, or a case whose handler result is not
        ' stored, returns acceptance.
        Dim aceptar As Boolean = True
        ' Assigned before dispatch, so every handler runs with gConfig already holding the current
        ' global configuration.
        gConfig = EVRERA.[GLOBAL].CONFIG

        ' Each name matches at most one Case; for example "super_total" calls
        ' VillBanqEventoDuracPrecio with Book and sender, and the call returns whatever that
        ' handler returns.
        Select Case Funcion

            ' Not every handler receives the book: this one takes no arguments, and the next one
            ' takes only the sender.
            Case "corresponde_estado_de_cuenta" : aceptar = ShowInfoMessage()
            Case "numero_de_BL_orGas_Orgas_orfor_FACTURACION_CLIENTES" : aceptar = SetLateProperty(sender)
            Case "primer_mes_facturacion_clientes" : aceptar = DuracionEvento(Book, sender)
            Case "NumeroPersonaTelefonoEmailCiudad" : aceptar = RentaSalon(Book, sender)
            Case "NumeroPersonaTelefonoEmail" : aceptar = EventoDuracPrecio(Book, sender)
            Case "ClienteSoftLand" : aceptar = TecmEventoDuracPrecio(Book, sender)

            Case "NumeroPersonaTelefonoCiudadEstado" : aceptar = CamBanqEventoDuracPrecio(Book, sender)
            Case "super_total" : aceptar = VillBanqEventoDuracPrecio(Book, sender)

            Case "producto" : aceptar = SetNestedProperty(sender)
            Case "supertotalfactvtasoriginal" : aceptar = Totales(Book, sender)
            Case "totalaleman" : aceptar = Coparmex_NoFacturar(Book, sender)

            Case "venta_ultimo" : aceptar = FillCellFromQuery(Book, sender)
            Case "supertotal0" : aceptar = TotalAPagarALetra(Book, sender)
            Case "versiondevuelos" : aceptar = NumeroALetra(Book, sender)
            Case "subinstruccion_Inglaterra" : aceptar = ObtenPaisEstadoDePrefactura(Book, sender)
            Case "superimpresoraimpresor" : aceptar = ObtenerCuentasReferenciadas(Book, sender)

            Case "instruccion" : aceptar = GetProjectOrderDescription(Book, sender)
            Case "facturas_cxc" : aceptar = cxcObtenerFacturasDelCliente(Book, sender)
            Case "ocupacion_ultimo" : aceptar = AssignNextNumber(Book, sender)
            Case "serietiquettehhtc" : aceptar = ImportDocumentRows(Book, sender)
            Case "supertotalimpresor" : aceptar = ApplyViewSettings(Book, sender)

            Case "confirmacion_hotel_amadeus" : aceptar = ReadDocumentValue(Book, sender)
            Case "billete_aleman" : aceptar = ShowInvoicePayment(Book, sender)
            Case "serietiquette_proveedor" : aceptar = UpdateGridRowAmount(Book, sender)
            Case "confirmacion_hotel" : aceptar = FillRowAmount(Book, sender)

            Case "razon_social_challenger" : aceptar = ValidateAndSetFields(Book, sender)
            Case "cliente_corporativo" : aceptar = SetAgeFromBirthDate(Book, sender)
            Case "miclienteclave_descrip" : aceptar = ApplyXmlFileSetting(Book, sender)
            Case "contaciudadestveceros" : aceptar = LoadRowValue(Book, sender)

            Case "calculovalormx" : aceptar = LaunchWithCredentials(Book, sender)
            Case "reservaexterna_clave" : aceptar = LoadSqlValueIntoProperty(Book, sender)
            Case "confirmacion_aerolinea_hotel" : aceptar = LoadBookDetails(Book, sender)
            Case "primeravueltasoloeach" : aceptar = ApplyCheckState(Book, sender)

            Case "supertotalrecibo" : aceptar = CalculateDiscountAmount(Book, sender)
            Case "supertotalenletas" : aceptar = ReadRecordValues(Book, sender)
            ' The call's result is not stored, so aceptar stays True whatever ApplyBoolSettings
            ' does.
            Case "tarifa_ultima" : ApplyBoolSettings(Book, sender)

            ' Any outcome of ValidateInput is likewise not captured and cannot change the returned
            ' value.
            Case "Abonos_u_otros" : ValidateInput(sender)
        End Select

        Return aceptar

    End Function


End Class
