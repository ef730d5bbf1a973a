Imports LORVAVEX.EVRERA.DataAccess

Partial Public Class xBook
	''' <summary>
	''' Checks that the change-order number in the header matches the one stored on the document it
	''' points to. Returns False on a mismatch, or when an exception is caught, since False is the
	''' Boolean default. Every other path returns True, including an empty book header, a different
	''' work number, a blank document number or the concept "N/A".
	''' </summary>
	Private Shared Function ValidateDocumentNumber(oForm As Object, oGrid As Object) As Boolean
		Try
			Dim sNumObra, sNumOrdenCambio, sNumConcepto As String
			Dim iNumDocto As Integer
			sNumObra = String.Empty : sNumOrdenCambio = String.Empty : sNumConcepto = String.Empty
			iNumDocto = 0
			' Each header value is read late-bound through CallByName with a property name and an
			' index argument, then trimmed. A Nothing value throws on ToString and ends in the
			' catch.
			sNumObra = CallByName(oForm.spdEncabezado, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443273334)).ToString.Trim
			sNumOrdenCambio = CallByName(oForm.spdEncabezado, ResourceStrings.a(1443273238), CallType.Get, "Num_OrdenCambio").ToString.Trim
			sNumConcepto = CallByName(oForm.spdEncabezado, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443273357)).ToString.Trim

			' Document 1 of a fixed book is loaded only so that its first header row can decide
			' whether the check applies to this work number.
			Dim loEscalatorias As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.a(1443273312)))
			loEscalatorias.SetNumDocto(1)

			' AndAlso stops before Rows(0) is indexed when the header table is Nothing or empty,
			' and in those cases the check is skipped.
			If loEscalatorias.dtEnc IsNot Nothing AndAlso loEscalatorias.dtEnc.Rows.Count > 0 AndAlso loEscalatorias.dtEnc.Rows(0)(ResourceStrings.a(1443273369)) = sNumObra Then
				' The document number comes from three chained late-bound property reads on the
				' form. An empty value leaves iNumDocto at 0, which skips the comparison below.
				If CallByName(CallByName(CallByName(oForm, ResourceStrings.a(1443274691), CallType.Get), ResourceStrings.a(1443274739), CallType.Get), ResourceStrings.a(1443273517), CallType.Get) <> String.Empty Then
					' Text that is not a whole number makes Convert.ToInt32 throw, and the method
					' then returns False through the catch.
					iNumDocto = Convert.ToInt32(CallByName(CallByName(CallByName(oForm, ResourceStrings.a(1443274691), CallType.Get), ResourceStrings.a(1443274739), CallType.Get), ResourceStrings.a(1443273517), CallType.Get))
				End If
				' The plain And evaluates both sides. Both a positive document number and a
				' concept other than "N/A" are needed.
				If iNumDocto > 0 And sNumConcepto <> "N/A" Then
					Dim loDocFactorAct As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.a(1443274602)))
					loDocFactorAct.SetNumDocto(iNumDocto)
					' The stored change-order number is compared with the trimmed header text. A
					' document with no header rows is not treated as a mismatch.
					If loDocFactorAct.dtEnc IsNot Nothing AndAlso loDocFactorAct.dtEnc.Rows.Count > 0 AndAlso loDocFactorAct.dtEnc.Rows(0)("Num_OrdenCambio") <> sNumOrdenCambio Then
						MsgBox("El numero de orden de Cambio no corresponde al registro del documento:" & loDocFactorAct.dtEnc.Rows(0)("Num_OrdenCambio"))
						Return False
					End If
				End If
			End If
			Return True
		Catch ex As Exception
			MsgBox(String.Format("Error encontrado:{0}", ex.Message))

		End Try
	End Function

	''' <summary>
	''' Looks up the unit price for the current grid row's change order and writes it into
	''' Precio_UnitarioXLS. Cases where the row cannot be read return True and leave the grid
	''' unchanged. Only an error during the lookup returns False.
	''' </summary>
	Private Shared Function RefreshRowValue(oForm As Object, oGrid As Object) As Boolean
		Dim oSpreadSheet As DataGridView
		Dim sNumConcepto As String
		Dim iNumOrdenTrabajo As Integer = 0
		Dim sNumObra As String = String.Empty
		Try
			' A grid that is not a DataGridView makes the refresh do nothing and report success.
			oSpreadSheet = DirectCast(oGrid, DataGridView)
		Catch ex As Exception
			Return True
		End Try

		Try
			' Both key cells are read before any database work. A missing current row, a Nothing
			' cell value or an order number that cannot become an Integer ends the method with
			' True.
			iNumOrdenTrabajo = oSpreadSheet.CurrentRow.Cells("Num_OrdenTrabajo").Value.ToString
			sNumObra = oSpreadSheet.CurrentRow.Cells("Num_Obra").Value.ToString
		Catch ex As Exception
			Return True
		End Try

		Try
			sNumConcepto = CallByName(oForm.spdEncabezado, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443273334)).ToString.Trim
			Dim loEscalatorias As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.a(1443273312)))
			loEscalatorias.SetNumDocto(1)

			' The refresh runs only when the first header row of document 1 matches the row's work
			' number, the same gate that ValidateDocumentNumber uses.
			If loEscalatorias.dtEnc IsNot Nothing AndAlso loEscalatorias.dtEnc.Rows.Count > 0 AndAlso loEscalatorias.dtEnc.Rows(0)(ResourceStrings.a(1443273369)) = sNumObra Then
				If Not String.IsNullOrEmpty(oSpreadSheet.CurrentRow.Cells("Num_Obra").Value) Then
					If oSpreadSheet.CurrentRow.Cells("Num_Obra").Value.ToString.Trim <> String.Empty Then
						If Not String.IsNullOrEmpty(oSpreadSheet.CurrentRow.Cells("Num_OrdenTrabajo").Value) Then
							If oSpreadSheet.CurrentRow.Cells("Num_OrdenTrabajo").Value.ToString.Trim <> String.Empty Then
								'obtener el precio unitario del concepto dif
								Dim sNumConcepto_dif As String = String.Empty
								Dim sNumOrdenCambio As String = String.Empty
								' The two scalar lookups are chained. The first finds the active
								' difference-concept for the work order. The second uses that text
								' as the file number and the work-order number as the
								' difference-concept to find the change order. If(...,
								' String.Empty) keeps Replace from running on Nothing.
								sNumConcepto_dif = SqlHelper.ExecuteScalar(String.Format("select top 1 Num_Concepto_Dif from tep01OrdenesCambio with (nolock) where Num_OrdenTrabajo={0} and Activo=1", iNumOrdenTrabajo), EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
								sNumOrdenCambio = SqlHelper.ExecuteScalar(String.Format("select top 1 Num_OrdenCambio from tep01OrdenesCambio with (nolock) where Num_Expediente='{0}' and Num_Concepto_Dif={1} and Activo=1", If(sNumConcepto_dif, String.Empty).ToString.Replace("'", "''"), iNumOrdenTrabajo), EVRERA.[GLOBAL].CONFIG.SystemConnectionString)

								' The stored procedure takes a semicolon-separated name=value
								' filter built from the raw values. Work 7 and change order 3 give
								' "Num_Obra=7;Num_OrdenCambio=3;Version_PU=0".
								Dim loPrecioUnitario As New CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset("tep.sp_mto_obtenerPrecioUnitarioOC", "Num_Obra=" + sNumObra + ";Num_OrdenCambio=" + sNumOrdenCambio + ";Version_PU=0")
								Dim nPrecioUnitario As Double = 0
								' A zero price is treated as no price, so the cell is set to
								' DBNull and any earlier value is cleared.
								If loPrecioUnitario.HeaderTable IsNot Nothing AndAlso loPrecioUnitario.HeaderTable.Rows.Count > 0 AndAlso loPrecioUnitario.HeaderTable.Rows(0)("Precio_Unitario") <> 0 Then
									nPrecioUnitario = loPrecioUnitario.HeaderTable.Rows(0)("Precio_Unitario")
									oSpreadSheet.Rows(oSpreadSheet.CurrentRow.Index).Cells("Precio_UnitarioXLS").Value = nPrecioUnitario
								Else
									oSpreadSheet.Rows(oSpreadSheet.CurrentRow.Index).Cells("Precio_UnitarioXLS").Value = DBNull.Value
								End If
							End If
						End If
					End If
				End If
			End If
			Return True
		Catch ex As Exception
			MsgBox(String.Format("Error encontrado:{0}", ex.Message))
			Return False
		End Try
	End Function

	''' <summary>
	''' Validates the current row's entered unit price in two stages, first against a
	''' minimum/maximum range and then against a percentage variance from the system price. The
	''' first stage that reaches a decision returns at once, so a price rejected or accepted by the
	''' range prompt never reaches the variance checks. A row with no work number returns False.
	''' </summary>
	Private Shared Function ValidateRowValues2(oForm As Object, oGrid As Object) As Boolean
		Dim oSpreadSheet As DataGridView
		Dim sNumObra As String
		Try
			oSpreadSheet = DirectCast(oGrid, DataGridView)
		Catch ex As Exception
			Return True
		End Try

		Try
			' Convert.ToString turns a Nothing or DBNull cell into an empty string, which leads to
			' the missing-work-number message further down.
			sNumObra = Convert.ToString(oSpreadSheet.CurrentRow.Cells("Num_Obra").Value)
		Catch ex As Exception
			Return True
		End Try

		Try
			If Not String.IsNullOrEmpty(sNumObra) AndAlso sNumObra.Trim <> String.Empty Then
				Try
					Dim nCantidad As Double = oSpreadSheet.CurrentRow.Cells("Cantidad").Value

				Catch ex As Exception

				End Try
				' When the form has no header, the row passes with True and no price check is
				' made.
				If oForm.spdEncabezado IsNot Nothing Then
					Dim dcDiferenciaPorcentual As Double
					Dim sSQL As String = String.Empty
					Dim nPrecioUnitario As Double
					Dim loEscalatorias As CoreFoundation.eBook.BusinessLayer.CLS_Book_Document
					Dim dcVarianzaPermitida As Double
					Dim sNumConcepto As String
					Dim nNumVersion As Double = 0

					sNumConcepto = CallByName(oForm.spdEncabezado, ResourceStrings.a(1443273238), CallType.Get, ResourceStrings.a(1443273334)).ToString.Trim
					Try
						Dim sFiltro As String = String.Format("Num_Obra={0};Num_Concepto='{1}'", sNumObra, sNumConcepto)
						' The current factor version is taken from the first returned row. No row,
						' or any other failure, shows a message and rejects the row.
						nNumVersion = New CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset("tep.usp_FactorActualizacionOC_GetVersion", sFiltro).HeaderTable.Rows(0)(ResourceStrings.a(1443273334))
					Catch ex As Exception
						MsgBox(String.Format("Error al obtener la versión actual del factor de actualización:{1}{0}", ex.Message, sSQL))
						Return False
					End Try

					'Validar que exista un factor de Actualizacion para la obra
					loEscalatorias = New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(ResourceStrings.a(1443273312)))
					loEscalatorias.SetNumDocto(1)
					' The range check applies only when the book header has a fixed value in one
					' column and its Num_Concepto equals the version as text.
					If loEscalatorias.dtEnc.Rows(0)(ResourceStrings.a(1443242118)) = ResourceStrings.a(1443267263) AndAlso loEscalatorias.dtEnc.Rows(0)("Num_Concepto") = nNumVersion.ToString Then
						sSQL = "select top 1 be.Texto Tipo from tep.GEN02ModuloConceptoDet bd with (nolock) inner join tep.GEN02ModuloConceptoDet be with (nolock) on bd.Item1=be.Cod_Concepto where bd.Activo=1 and be.Activo=1 and bd.Cod_Modulo=0 and bd.Num_Concepto=16 and be.Num_Concepto=1"

						Dim dtTipoConcepto As DataTable = SqlHelper.ExecuteDatatable(sSQL, EVRERA.[GLOBAL].CONFIG.SystemConnectionString)

						' The concept type found above is spliced between two fixed SQL fragments,
						' and the work number is then formatted in with its single quotes doubled.
						sSQL = String.Format(ResourceStrings.a(1443273091) & dtTipoConcepto.Rows(0)("Tipo").ToString.Trim & ResourceStrings.a(1443273134), sNumObra.Replace("'", "''"))

						Dim dtPrecioTope As DataTable = SqlHelper.ExecuteDatatable(sSQL, EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
						If dtPrecioTope IsNot Nothing AndAlso dtPrecioTope.Rows.Count > 0 Then
							'obtener precio unitario
							Try
								' A DBNull limit leaves that side open. Minimum 0 and maximum
								' Double.MaxValue mean no bound.
								Dim nMin As Double = 0
								Dim nMax As Double = Double.MaxValue
								Dim drPrecioTope As DataRow = dtPrecioTope.Rows(0)

								nPrecioUnitario = oSpreadSheet.CurrentRow.Cells("Precio_UnitarioXLS").Value

								If Not IsDBNull(drPrecioTope("Valor_Minimo")) Then
									nMin = drPrecioTope("Valor_Minimo").ToString
								End If
								If Not IsDBNull(drPrecioTope("Valor_Maximo")) Then
									nMax = drPrecioTope("Valor_Maximo").ToString
								End If

								' With limits 100 and 500, a price of 80 gets the below-minimum
								' prompt, a price of 600 gets the above-maximum prompt, and 300
								' falls through to the variance check.
								If nPrecioUnitario < nMin Or nPrecioUnitario > nMax Then

									If nPrecioUnitario < nMin Then
										If MsgBox(String.Format("El precio unitario capturado esta por debajo del valor mínimo permitido por el sistema:{0}, ¿Desea guardar?", nMin.ToString), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
											' Declining the prompt rejects the row. After Yes, a
											' user at the first residency level is allowed at
											' once, and any other level is decided by
											' CanOverrideLimit.
											If CType(EVRERA.[GLOBAL].gUsuario, EVRERA.Classes.CLS_ELEMENTO).Nivel <> NivelUsuarioAutorizacion.Nivel_Uno_Residencia Then
												Return CanOverrideLimit(oForm)
											Else
												Return True
											End If
										Else
											Return False
										End If
									Else
										If MsgBox(String.Format("El precio unitario capturado esta por arriba del valor máximo permitido por el sistema:{0}, ¿Desea guardar?", nMax.ToString), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
											If CType(EVRERA.[GLOBAL].gUsuario, EVRERA.Classes.CLS_ELEMENTO).Nivel <> NivelUsuarioAutorizacion.Nivel_Uno_Residencia Then
												Return CanOverrideLimit(oForm)
											Else
												Return True
											End If
										Else
											Return False
										End If
									End If

								End If
							Catch ex As Exception
								MsgBox("error al buscar tipo de concepto y rango de precio unitario tope:" + ex.Message)
								Return False
							End Try
						End If
					End If

					Try
						' This check takes the concept from the header's Num_Conceptoxls field. An
						' empty concept rejects the row before any price lookup.
						If loEscalatorias.dtEnc.Rows(0)("Num_Concepto") = nNumVersion.ToString Then
							'Validar el precio unitario del concepto con el precio unitario del sistema
							sNumConcepto = CallByName(oForm.spdEncabezado, ResourceStrings.a(1443273238), CallType.Get, "Num_Conceptoxls").ToString.Trim

							If sNumConcepto = "" Or sNumConcepto = String.Empty Then
								MsgBox("No se ha proporcionado el numero de concepto para la validación de costos unitarios")
								Return False
							End If

							Dim loPrecio As New CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset("tep.sp_mto_obtenerPrecioUnitarioOC", "Num_Obra=" + sNumObra + ";Num_OrdenCambio=" + sNumConcepto + ";Version_PU=0")
							Dim dcCostoUnitarioSistema As Double = 0 'validar los precios unitarios contra el sistema
							If loPrecio.HeaderTable IsNot Nothing AndAlso loPrecio.HeaderTable.Rows.Count > 0 AndAlso loPrecio.HeaderTable.Rows(0)("Precio_Unitario") <> 0 Then
								dcCostoUnitarioSistema = loPrecio.HeaderTable.Rows(0)("Precio_Unitario")
								dcVarianzaPermitida = loEscalatorias.dtEnc.Rows(0)(ResourceStrings.a(1443242374))
								nPrecioUnitario = oSpreadSheet.CurrentRow.Cells("Precio_UnitarioXLS").Value
								' The difference is relative to the entered price, and its sign is
								' removed on the next line. An entry of 110 against a system price
								' of 100 gives 10 × 100 / 110 ≈ 9.09, which exceeds an allowed
								' variance of 5, so the user is asked.
								dcDiferenciaPorcentual = ((nPrecioUnitario - dcCostoUnitarioSistema) * 100) / nPrecioUnitario
								dcDiferenciaPorcentual = IIf(dcDiferenciaPorcentual >= 0, dcDiferenciaPorcentual, dcDiferenciaPorcentual * (-1))
								If dcDiferenciaPorcentual > dcVarianzaPermitida Then
									' The user's answer becomes the result directly. Yes accepts
									' the row and No rejects it, and the second check is skipped
									' either way.
									Return MsgBox(String.Format("El costo unitario esta por encima de la varianza, Desea capturar costo unitario?{0}{1}", Math.Round(dcVarianzaPermitida, 5).ToString, Math.Round(dcCostoUnitarioSistema, 5)), MsgBoxStyle.YesNo) = MsgBoxResult.Yes
								End If
							End If
						End If

						'comprobar con la tabla de factores normal
						If loEscalatorias.dtEnc IsNot Nothing AndAlso loEscalatorias.dtEnc.Rows.Count > 0 AndAlso loEscalatorias.dtEnc.Rows(0)(ResourceStrings.a(1443273369)) = nNumVersion.ToString Then
							' The second check needs a non-empty work order. A blank or
							' whitespace-only value shows the same message and rejects the row.
							If String.Empty <> oSpreadSheet.CurrentRow.Cells("Num_OrdenTrabajo").Value.ToString Then
								If oSpreadSheet.CurrentRow.Cells("Num_OrdenTrabajo").Value.ToString.Trim <> String.Empty Then
									Dim nNumOrdenTrabajo As Integer = oSpreadSheet.CurrentRow.Cells("Num_OrdenTrabajo").Value
									Dim sNumConcepto_dif As String = String.Empty
									Dim sNumOrdenCambio As String = String.Empty
									' The same two chained lookups as in RefreshRowValue find the
									' change order whose price is compared.
									sSQL = String.Format("select top 1 Num_Concepto_Dif from tep01OrdenesCambio with (nolock) where Num_OrdenTrabajo={0} and Activo=1", nNumOrdenTrabajo)
									sNumConcepto_dif = SqlHelper.ExecuteScalar(sSQL, EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
									sSQL = String.Format("select top 1 Num_OrdenCambio from tep01OrdenesCambio with (nolock) where Num_Expediente='{0}' and Num_Concepto_Dif={1} and Activo=1", If(sNumConcepto_dif, String.Empty).ToString.Replace("'", "''"), nNumOrdenTrabajo)
									sNumOrdenCambio = SqlHelper.ExecuteScalar(sSQL, EVRERA.[GLOBAL].CONFIG.SystemConnectionString)

									Dim loPrecio As New CoreFoundation.eBOOK.DataLayer.Datasets.CLS_BookDataset("tep.sp_mto_obtenerPrecioUnitarioOC", "Num_Obra=" + sNumObra + ";Num_OrdenCambio=" + sNumOrdenCambio + ";Version_PU=0")
									Dim dcCostoUnitarioSist As Double = 0 'validar los precios unitarios contra el sistema
									If loPrecio.HeaderTable IsNot Nothing AndAlso loPrecio.HeaderTable.Rows.Count > 0 AndAlso loPrecio.HeaderTable.Rows(0)("Precio_Unitario") <> 0 Then
										dcCostoUnitarioSist = loPrecio.HeaderTable.Rows(0)("Precio_Unitario")
										dcVarianzaPermitida = loEscalatorias.dtEnc.Rows(0)(ResourceStrings.a(1443242374))
										nPrecioUnitario = oSpreadSheet.CurrentRow.Cells("Precio_UnitarioXLS").Value
										dcDiferenciaPorcentual = ((nPrecioUnitario - dcCostoUnitarioSist) * 100) / nPrecioUnitario
										dcDiferenciaPorcentual = IIf(dcDiferenciaPorcentual >= 0, dcDiferenciaPorcentual, dcDiferenciaPorcentual * (-1))
										If dcDiferenciaPorcentual > dcVarianzaPermitida Then
											Return MsgBox(String.Format("El costo unitario esta por encima de la varianza, Desea capturar costo unitario?{0}{1}", Math.Round(dcVarianzaPermitida, 5).ToString, Math.Round(dcCostoUnitarioSist, 5)), MsgBoxStyle.YesNo) = MsgBoxResult.Yes
										End If
									End If

								Else
									MsgBox(ResourceStrings.a(1443243547))
									Return False
								End If
							Else
								MsgBox(ResourceStrings.a(1443243547))
								Return False
							End If
						End If
						' Reached when neither variance check applies or both stay within the
						' allowed variance.
						Return True
					Catch ex As Exception
						MsgBox(String.Format("Error al obtener información:{1}{0}", ex.Message, sSQL))
						Return False
					End Try
				End If
				Return True
			Else
				MessageBox.Show(String.Format("No se ha capturado el numero de {0}", "OBRA"))
				Return False
			End If
		Catch ex As Exception
			' An unexpected error shows a message and returns False, the Boolean default.
			MsgBox(String.Format("Error al procesar documento:{0}", ex.Message))
		End Try
	End Function
End Class
