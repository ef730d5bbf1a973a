' Routes a validation request to one handler routine chosen by its name and returns that handler's
' Boolean verdict. Some keys are written as literal strings and others are fetched at run time
' through ResourceStrings.a with a numeric argument. Each handler receives the Book and sender
' objects unchanged, although a few take only sender and one takes neither. The routine keeps no
' state of its own, so it can be called in any order.
Partial Public Class xBook

   ''' <summary>
   ''' Validacion picks the case. Book and sender are passed straight through, so any checks on them
   ''' happen inside the handlers.
   ''' </summary>
   Public Shared Function Validacion_Avanzada_(Book As Object, sender As Object, Validacion As String) As Boolean
      ' The default of True means an unrecognized name passes. For example, Validacion = "Xyz"
      ' matches no case and the function returns True.
      Dim R As Boolean = True
      ' Cases are tested top to bottom and the first match wins. The resource-based keys are only
      ' known at run time, so if two of them resolve to the same text, only the earlier case ever
      ' runs.
      Select Case Validacion

'Validaciones Avanzadas del XBOOK

         Case "Nombres_en_Mayusculas" : R = ShowMessageAndAccept()
         ' The handlers from here through ValidaCURP receive only sender, except
         ' PersonaFisica_RFC, which also gets Book.
         Case ResourceStrings.a(1443288155) : R = ValidateCountBelowLimit(sender)
         Case ResourceStrings.a(1443288181) : R = ValidateFieldPattern(sender)
         Case ResourceStrings.a(1443288161) : R = ValidateRfc(sender)
         Case "PersonaFisica_RFC" : R = PersonaFisica_RFC(Book, sender)
         Case "ValidaCURP" : R = ValidateRfcPersonaFisica(sender)
         Case ResourceStrings.a(1443288232) : R = SaveFormData(Book, sender)
         Case ResourceStrings.a(1443288270) : R = ValidateAccountingSystemSetup(Book, sender)
         Case ResourceStrings.a(1443288293) : R = ValidateEntry(Book, sender)
         Case ResourceStrings.a(1443288327) : R = ValidatePriceDeviation(Book, sender)
         Case ResourceStrings.a(1443288359) : R = ProcessOutputLines(Book, sender)
         Case ResourceStrings.a(1443288386) : R = CalculateLineTotals(Book, sender)
         Case ResourceStrings.a(1443288417) : R = LoadBookHeader(Book, sender)
         Case ResourceStrings.a(1443288460) : R = CheckBookDocument(Book, sender)
         Case ResourceStrings.a(1443288534) : R = ValidateItemRowCode(Book, sender)
         Case ResourceStrings.a(1443288561) : R = AcceptAll(Book, sender)
         Case ResourceStrings.a(1443289631) : R = ValidateItemBalance(Book, sender)
         Case ResourceStrings.a(1443289657) : R = ValidateRowQuantity(Book, sender)
         Case ResourceStrings.a(1443289664) : R = SaveBookDocument(Book, sender)
         Case ResourceStrings.a(1443289705) : R = ValidateBookCounters(Book, sender)
         Case ResourceStrings.a(1443289788) : R = ValidateServerName(Book, sender)
         Case ResourceStrings.a(1443289797) : R = CheckGridRowCode(Book, sender)
         Case ResourceStrings.a(1443289829) : R = ValidateAccountCodeEntry(Book, sender)
         Case ResourceStrings.a(1443289863) : R = ValidateBookRelation(Book, sender)
         Case ResourceStrings.a(1443289888) : R = ValidateDescriptionUniqueness(Book, sender)

         Case "eFact_ValidaSerieFacturas" : R = eFact_ValidaSerieFacturas(Book, sender)
            Case "eFact_ValidaIDAlmacen" : R = eFact_ValidaIDAlmacen(Book, sender)
            ' Both folio keys call the same handler without passing Validacion, so that handler
            ' cannot tell from its arguments which of the two keys was requested.
            Case "eFact_ValidaFolioFactura" : R = ValidateDocumentEntries(Book, sender)
            Case "eFact_ValidaFolioConcepto" : R = ValidateDocumentEntries(Book, sender)
            Case "PRUEBA_ObtenerFecha" : R = PRUEBA_ObtenerFecha(Book, sender)

         Case ResourceStrings.a(1443289110) : R = SaveBookRow(Book, sender)
         Case ResourceStrings.a(1443289100) : R = ValidateRowValues2(Book, sender)
         Case ResourceStrings.a(1443289120) : R = CalculateRowAmounts(Book, sender)
         Case ResourceStrings.a(1443289155) : R = RecalculateTotals(Book, sender)
         Case ResourceStrings.a(1443289186) : R = Validate(Book, sender)
         Case ResourceStrings.a(1443289220) : R = ProcessBookDocument(Book, sender)
         Case ResourceStrings.a(1443289252) : R = ValidateQuantity(Book, sender)
         Case ResourceStrings.a(1443289305) : R = ValidateBookNumber(Book, sender)
         Case ResourceStrings.a(1443289343) : R = ValidateGridBookRow(Book, sender)
         Case ResourceStrings.a(1443289361) : R = PopulateGridRow(Book, sender)
         Case ResourceStrings.a(1443289393) : R = AddRoundedAmount(Book, sender)
         Case ResourceStrings.a(1443289431) : R = ValidateContractedQuantity(Book, sender)
         Case ResourceStrings.a(1443289459) : R = ValidateRowValues(Book, sender)
         Case ResourceStrings.a(1443289500) : R = ValidateRowAmount(Book, sender)
         Case ResourceStrings.a(1443289530) : R = RefreshRowValue(Book, sender)
         Case ResourceStrings.a(1443289564) : R = ValidateDocumentNumber(Book, sender)
         Case ResourceStrings.a(1443289574) : R = ValidateBookRecord(Book, sender)
         Case ResourceStrings.a(1443290650) : R = ValidateShortRecord(Book, sender)
         Case ResourceStrings.a(1443290685) : R = ValidateOptionalRecord(Book, sender)
         Case ResourceStrings.a(1443290715) : R = ValidateRecord(Book, sender)
         Case ResourceStrings.a(1443290724) : R = IsUnique(Book, sender)
         Case ResourceStrings.a(1443290767) : R = ValidateDocumentCode(Book, sender)

         ' This key is a literal string, so it matches only this exact text under the file's
         ' string comparison rules.
         Case "Clinica_RegistroCivil_ValidaCedula" : R = Clinica_RegistroCivil_ValidaCedula(Book, sender)

         Case ResourceStrings.a(1443290878) : R = HandleGridAction(Book, sender)

      End Select
      ' Callers receive the matched handler's result unchanged, or True when no case matched.
      Return R
   End Function

End Class
