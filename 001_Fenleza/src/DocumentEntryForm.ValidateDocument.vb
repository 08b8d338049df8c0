' Checks a sales document on this form before it is saved and returns the first error code found,
' with the user-facing text handed back through the ByRef mensaje. Checks run only for button tag
' 1 and only while that tab is in modifying state. They go in a fixed order: the header fields,
' the concept and payment rules, the customer's credit, the required fields of the payment form
' and workflow step, the detail lines, folio availability, stock, and finally discounts and agreed
' prices. Each failing check fills mensaje, shows it in a MsgBox unless DocumentoEnlace is set,
' often moves the selected button back to 1, and returns at once, so later checks never run.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Friend NotInheritable Class DocumentEntryForm
	Inherits Fenleza.frmDatos

#Region "Validar"

	'Valida los datos del documento antes de guardarlo
	Public Function ValidateDocument(ByVal botonTag As Long, ByRef mensaje As String) As dcTipoErrorDocumento

		' When the tab for this button is not being modified, nothing was edited, so no check runs
		' and NoError is returned with mensaje left untouched.
		If Not ObtenerFichas().BotonModificando(botonTag) Then Return dcTipoErrorDocumento.NoError

		Dim valido As ValidacionCampo

		' Only tag 1 has checks; any other tag falls through to the final NoError.
		Select Case botonTag

			Case 1

				' Both calls receive _client, and the credit checks further down read its
				' TipoCredito, DiasCredito, limits and DiasAtraso after these calls run; the
				' second call passes the currently selected customer index.
				Variables.MostrarDatosCliente(Connection, _client, 0, True, Empresa, 0)
				Variables.MostrarDatosCliente(Connection, _client, GetCustomerCodeControl().IndiceCliente, True, Empresa, 0)

				'Validar la información ingresada
				valido = Connection.ValidarCamposVentana(Me, Campos, StringDecoder.GetString(-943654285), False)
				' On a failed field check the selected button is set to the index the validation
				' result reports, so the user lands on the content holding the bad field, and
				' focus goes to the reported control.
				If Not valido.Valido Then

					ObtenerFichas().BotonSeleccionado(False, False) = valido.IndiceContenido
					mensaje = Variables.MostrarSistema(StringDecoder.GetString(-943667312), valido.MensajeError)
					If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
					Functions.DarFoco(valido.Objeto, True)

					Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio

				End If

				Select Case _objectSubType

					Case dcSubTipoObjeto.Normal, dcSubTipoObjeto.Contado, dcSubTipoObjeto.Credito

						' For the Normal, Contado and Credito subtypes, a zero Tag on the first
						' button while its panel is visible counts as missing required data,
						' unless the document is linked.
						If CLng(GetButton01().Tag) = 0 And Not DocumentoEnlace And GetPanel01().Visible Then

							ObtenerFichas().BotonSeleccionado(False, False) = 1
							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 23, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio

						End If

					Case Else

				End Select

				' The Interno and Cancelacion subtypes skip every concept-related check in this
				' block.
				Select Case _objectSubType

					Case dcSubTipoObjeto.Interno, dcSubTipoObjeto.Cancelacion

					Case Else

						Select Case _objectType

							Case dcTipoObjeto.Cotizacion, dcTipoObjeto.PedidoVenta, dcTipoObjeto.Factura

								' A new quotation, order or invoice whose payment form type is 1
								' must carry a document concept; index 0 means none was chosen.
								If GetPaymentFormControl().TipoFormaPago = 1 And GetConceptDocument().IndiceConceptoDocumento = 0 And Nuevo Then

									mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 33, "")
									If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

									Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio

								End If

							Case Else

						End Select

						If _objectType = dcTipoObjeto.Factura Then

							' In VB, And binds tighter than Or, so this reads as (external folio)
							' Or (electronic folio And payment type 1), and then the concept must
							' be 0. For example, an external folio with payment type 2 and no
							' concept fails, while an electronic folio with payment type 2 passes.
							If (GetDocumentFolioControl().TipoFolio = dcTipoFolio.Externo Or GetDocumentFolioControl().TipoFolio = dcTipoFolio.Electronica And GetPaymentFormControl().TipoFormaPago = 1) And GetConceptDocument().IndiceConceptoDocumento = 0 Then

								mensaje = StringDecoder.GetString(-943500978)
								If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

								Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio

							End If

						ElseIf (_objectType = dcTipoObjeto.Cotizacion Or _objectType = dcTipoObjeto.PedidoVenta) And Not DocumentoEnlace Then

							If (GetPaymentFormControl().TipoFormaPago = 1 Or Now.Date < New Date(2018, 1, 1)) And GetConceptDocument().IndiceConceptoDocumento = 0 Then
								mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 33, "")
								If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

								Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio
							End If

						End If

				End Select

				' And and AndAlso share one precedence level and evaluate left to right. The
				' CodigoFiscal length is read only when a retention subtype exists, but the
				' payment method comparison is always evaluated.
				If (HasOtherRetentionSubtype() Or HasRetentionSubtype()) AndAlso GetCatalogControl().CodigoFiscal.Length = 0 And GetPaymentFormControl().MetodoPago = StringDecoder.GetString(-943703077) Then
					mensaje = StringDecoder.GetString(-943500978)
					If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
					Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio
				End If


				' An issuer account equal to a fixed marker value is cleared before saving; the
				' null and length tests keep the comparison off a missing complement or account.
				If (_fiscalComplement IsNot Nothing AndAlso _fiscalComplement.CuentaEmisor IsNot Nothing AndAlso _fiscalComplement.CuentaEmisor.Length > 0 AndAlso _fiscalComplement.CuentaEmisor = StringDecoder.GetString(-943500958)) Then
					_fiscalComplement.CuentaEmisor = String.Empty
				End If

				' A concept index of -2 acts as a marker: the issuer account is cleared and the
				' index reset to 0. This runs after the concept checks above, so -2 has already
				' passed them as a non-zero value.
				If GetConceptDocument().IndiceConceptoDocumento = -2 Then
					If _fiscalComplement IsNot Nothing Then _fiscalComplement.CuentaEmisor = String.Empty
					GetConceptDocument().IndiceConceptoDocumento = 0
				End If

				' A negative document total is rejected under the same error code as an empty
				' required field.
				If DocumentTotal < 0 Then

					mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 29, "")
					If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

					Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio

				End If

				' Normalises the second reference control to numbers only before the later checks
				' and the save read it.
				Functions.FormatoTexto(GetReference2Control(), tvTipoCampo.SoloNumeros, 0, False)

				Select Case _objectType

					Case dcTipoObjeto.PedidoVenta, dcTipoObjeto.Factura

						' A customer with credit type 1 cannot receive an order or an invoice.
						If _client.TipoCredito = 1 Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 17, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorDescontarInvalido

						End If

					Case dcTipoObjeto.Cotizacion

						' For a quotation the same customer condition only asks a Yes/No question,
						' defaulting to No; answering No stops the save, and Yes lets validation
						' continue.
						If _client.TipoCredito = 1 Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 17, "") & StringDecoder.GetString(-943500941)
							If Not DocumentoEnlace Then LastMsgBoxResult = MsgBox(mensaje, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))

							If LastMsgBoxResult = MsgBoxResult.No Then Return dcTipoErrorDocumento.ErrorDescontarInvalido

						End If

					Case Else

				End Select

				'Validar el total de los documentos afectados
				If _objectType = dcTipoObjeto.PedidoVenta AndAlso SourceDocumentId > 0 Then

					' When the order comes from a source document, that document is looked up by
					' its id. Having no rows means the source can no longer be used.
					Using _tb As DataTable = Connection.Consultar(StringDecoder.GetString(-943500899) & CStr(SourceDocumentId), True)

						If _tb.Rows.Count = 0 Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 21, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorClienteConLimiteVencido

						Else

							' The product code stored in the first row of the source document is
							' resolved. If no product is found while the payment form invoices per
							' payment, the document is rejected.
							If (Variables.BuscarCodigoProducto(Connection, Empresa, CStr(_tb.Rows(0)(StringDecoder.GetString(-943716409)))) = 0) And GetPaymentFormControl().FacturaPorPago Then

								mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 12, "")
								If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

								Return dcTipoErrorDocumento.ErrorClienteConLimiteVencido

							End If

						End If

					End Using

				End If

				' A customer is mandatory. The first button is selected and focus goes to the
				' customer code so the user can fill it in.
				If GetCustomerCodeControl().IndiceCliente = 0 Then

					ObtenerFichas().BotonSeleccionado(False, False) = 1
					GetCustomerCodeControl().DarFoco()

					mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 2, "")
					If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

					Return dcTipoErrorDocumento.ErrorCodigoNuevoClienteVacio

				End If

				' A currency index of 0 means no currency was selected.
				If GetCurrencyDisplayControl().IndiceMoneda(0D) = 0 Then

					ObtenerFichas().BotonSeleccionado(False, False) = 1
					GetCurrencyDisplayControl().DarFoco()

					mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 3, "")
					If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

					Return dcTipoErrorDocumento.ErrorSinMoneda

				End If

				Select Case _objectType

					Case dcTipoObjeto.Cotizacion, dcTipoObjeto.PedidoVenta, dcTipoObjeto.Factura

						' A missing payment form is an error only for the listed subtypes; any
						' other subtype passes with no payment form.
						If GetPaymentFormControl().IndiceFormaPago = 0 Then

							Select Case _objectSubType

								Case dcSubTipoObjeto.Normal, dcSubTipoObjeto.PagoAnticipado, dcSubTipoObjeto.Contado, dcSubTipoObjeto.Consignacion,
									 dcSubTipoObjeto.Apartado, dcSubTipoObjeto.Especial, dcSubTipoObjeto.Credito

									ObtenerFichas().BotonSeleccionado(False, False) = 1
									GetPaymentFormControl().DarFoco()

									mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 6, "")
									If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

									Return dcTipoErrorDocumento.ErrorFormaPagoFicha

								Case Else

							End Select

						Else

							' Quotations skip the required-field checks for the payment form and
							' the workflow step.
							If _objectType <> dcTipoObjeto.Cotizacion Then

								Dim ValorValidaCampos As String
								' The Do loop repeats only through Continue Do, when the
								' missing-fields window reports Reintentar. The server check then
								' runs again after the user has filled the fields. Exit Do ends
								' the loop once nothing is missing.
								Do
									' The server returns the names of missing required fields for
									' the selected payment form, customer and address. An empty
									' string means all are filled. Because of the And Not
									' DocumentoEnlace test, a linked document is never blocked
									' here.
									ValorValidaCampos = Connection.ValidarCamposRequeridosProceso(Empresa, dcTipoObjeto.Ficha, GetPaymentFormControl().IndiceFormaPago, GetCustomerCodeControl().IndiceCliente, GetCustomerCodeControl().IndiceDireccion)
									If ValorValidaCampos.Length > 0 And Not DocumentoEnlace Then

										mensaje = Variables.MostrarSistema(StringDecoder.GetString(-943710376), 15) & StringDecoder.GetString(-943712813) & ValorValidaCampos
										If DocumentoEnlace Then

										Else
											' The missing-fields window opens modeless over this
											' form. The main form is disabled, and the loop pumps
											' messages with DoEvents and sleeps PollIntervalMs
											' between checks until Abierto turns false. This keeps
											' the UI responsive while behaving like a modal
											' dialog. Using disposes the window on every pass,
											' including the retry path.
											Using CamposFaltantes As New Fenleza.frm_clCampoFaltante
												Dim frmClaveCampoFaltante As Fenleza.frm_clCampoFaltante = CamposFaltantes
												With frmClaveCampoFaltante
													.Cargar(ValorValidaCampos, GetCustomerCodeControl().IndiceCliente, Empresa, True)
													Functions.CentrarForma(Me, CamposFaltantes)
													.ShowInTaskbar = False
													.Show(Me)
													GeneralHabilitado(False)
													While .Abierto
														Application.DoEvents()
														System.Threading.Thread.Sleep(PollIntervalMs)
													End While
													GeneralHabilitado(True)
													If .Reintentar Then Continue Do
													frmClaveCampoFaltante = Nothing
												End With
											End Using
										End If

										' If the user closed the window without asking to retry,
										' the document is reported as incomplete.
										Return dcTipoErrorDocumento.ErrorFichaIncompleta

									End If

									Exit Do

								Loop While True

								Do
									' This second loop repeats the same retry pattern, this time
									' for fields the current workflow step requires rather than
									' the payment form.
									ValorValidaCampos = Connection.ValidarCamposRequeridosProceso(Empresa, dcTipoObjeto.DocumentoRegistro, LineaFlujoTrabajo.IndicePasoFlujoTrabajo, GetCustomerCodeControl().IndiceCliente, GetCustomerCodeControl().IndiceDireccion)
									If ValorValidaCampos.Length > 0 And Not DocumentoEnlace Then

										mensaje = Variables.MostrarSistema(StringDecoder.GetString(-943710376), 15) & StringDecoder.GetString(-943712813) & ValorValidaCampos
										If DocumentoEnlace Then

										Else
											Using CamposFaltantes As New Fenleza.frm_clCampoFaltante
												Dim frmClaveCampoFaltante As Fenleza.frm_clCampoFaltante = CamposFaltantes
												With frmClaveCampoFaltante
													.Cargar(ValorValidaCampos, GetCustomerCodeControl().IndiceCliente, Empresa, True)
													Functions.CentrarForma(Me, CamposFaltantes)
													.ShowInTaskbar = False
													.Show(Me)
													GeneralHabilitado(False)
													While .Abierto
														Application.DoEvents()
														System.Threading.Thread.Sleep(PollIntervalMs)
													End While
													GeneralHabilitado(True)
													If .Reintentar Then Continue Do
													frmClaveCampoFaltante = Nothing
												End With
											End Using
										End If

										Return dcTipoErrorDocumento.ErrorFichaIncompleta

									End If

									Exit Do

								Loop While True

							End If

						End If

					Case dcTipoObjeto.SalidaVenta, dcTipoObjeto.TransferenciaVenta
						' Outgoing sales and transfers need a concept on their own concept
						' control. On failure, focus moves to that control after the message is
						' shown.
						If GetDocumentConceptControl().IndiceConceptoDocumento = 0 Then

							ObtenerFichas().BotonSeleccionado(False, False) = 1

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 8, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Functions.DarFoco(GetDocumentConceptControl(), True)

							Return dcTipoErrorDocumento.ErrorConceptoDocumentoVacio

						End If

					Case Else

				End Select

				'Validando las celdas del detalle
				If Not ValidarCeldasCaptura(GetCapturaControl(), botonTag, True) Then

					ObtenerFichas().BotonSeleccionado(False, False) = 1
					Return dcTipoErrorDocumento.ErrorCeldaCapturaVacia

				End If

				' The automatic commission and interest lines of normal or credit orders and
				' invoices are not counted as real detail. For example, three lines including both
				' a second-commission line and an interest line count as 1; two lines that are
				' only those two count as 0 and are rejected below.
				Dim totalLineas As Integer = GetCapturaControl().TotalLineas()

				If ((_objectType = dcTipoObjeto.PedidoVenta Or _objectType = dcTipoObjeto.Factura) AndAlso (_objectSubType = dcSubTipoObjeto.Normal Or _objectSubType = dcSubTipoObjeto.Credito)) Then
					If FindSecondCommissionLine() IsNot Nothing Then
						totalLineas -= 1
					End If
					If FindInterestCommissionLine() IsNot Nothing Then
						totalLineas -= 1
					End If
				End If

				'Validar si hay detalle
				If totalLineas <= 0 Then

					mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 4, "")
					If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

					ObtenerFichas().BotonSeleccionado(False, False) = 1
					Return dcTipoErrorDocumento.ErrorCapturaVacia

				End If

				' The stock, folio and credit checks below apply only to new documents; editing an
				' existing document skips them.
				If Nuevo Then

					Select Case _objectType

						Case dcTipoObjeto.SalidaVenta, dcTipoObjeto.TransferenciaVenta

							For Each renglon As capLinea In GetCapturaControl().Lineas

								Dim celdaCaptura As celPartida = renglon.Objeto

								' For lines that manage serial numbers, the count of serial, lot
								' or customs entries must equal the quantity read from the line.
								' For example, a quantity of 3 with 2 serials captured is
								' rejected.
								If (celdaCaptura.ManejaNumeroSerie = 1) AndAlso (celdaCaptura.ColeccionSerieLotePedimento.Count <> CInt(renglon.Valor(StringDecoder.GetString(-943707827)))) Then

									mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 30, "")
									If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

									ObtenerFichas().BotonSeleccionado(False, False) = 1

									Return dcTipoErrorDocumento.ErrorCeldaCapturaVacia

								End If

							Next

					End Select

					'valido folios consecutivos
					If _objectType = dcTipoObjeto.Factura AndAlso (Nuevo And _objectType = dcTipoObjeto.Factura And (_objectSubType = dcSubTipoObjeto.Normal Or _objectSubType = dcSubTipoObjeto.Credito)) Then

						' The distinct series used by the invoice lines are collected, keyed by
						' series so that a duplicate is skipped, and one fixed series value is
						' left out.
						Dim documentos As New Collection
						For Each renglon As capLinea In GetCapturaControl().Lineas
							Dim numSerie As String = CType(renglon.Objeto, celPartida).Serie
							If numSerie <> StringDecoder.GetString(-943499670) AndAlso Not documentos.Contains(numSerie) Then
								documentos.Add(numSerie, numSerie)
							End If
						Next

						'documento principal
						If Not GetDocumentFolioControl().MostrarFolioAutomatico(False, mensaje, String.Empty) Then
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
							Return dcTipoErrorDocumento.ErrorFolioConsecutivo
						End If

						'documentos que puede manejar el pedido (garantia o precio diferente)
						Dim documentoSerieChecar As String = GetDocumentFolioControl().Serie

						For Each item As String In documentos
							' Every extra series found in the lines must also have a usable
							' automatic folio; the first one that fails stops validation.
							If Not GetDocumentFolioControl().MostrarFolioAutomatico(False, mensaje, item) Then
								If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
								Return dcTipoErrorDocumento.ErrorFolioConsecutivo
							End If
						Next

						'se restablece al estado original
						GetDocumentFolioControl().MostrarFolioAutomatico(False, mensaje, documentoSerieChecar)
					End If

					If (_objectType = dcTipoObjeto.Factura Or _objectType = dcTipoObjeto.PedidoVenta) AndAlso (_objectSubType = dcSubTipoObjeto.Normal Or _objectSubType = dcSubTipoObjeto.Credito) Then

						' Payment form type 2 is blocked for customers whose credit type is 2.
						If GetPaymentFormControl().TipoFormaPago = 2 And _client.TipoCredito = 2 Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 16, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorCreditoDescontado

						End If

						' The payment term may not exceed the customer's credit days when the term
						' unit type is 1. For example, 30 credit days against a 45 term fails; a
						' customer with 0 credit days is not checked.
						If GetPaymentFormControl().TipoFormaPago = 2 And GetPaymentFormControl().TipoCredito = 1 And (_objectSubType = dcSubTipoObjeto.Normal Or _objectSubType = dcSubTipoObjeto.Credito) AndAlso (_client.DiasCredito > 0 And _client.DiasCredito < GetPaymentFormControl().TiempoDePago And GetPaymentFormControl().TipoTiempoUnPago = 1) Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 15, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorClienteDiasCredito

						End If

						' For credit type 4 customers who may not exceed their credit, the current
						' balance plus this document must fit within the limit. For example, a
						' limit of 10000, a balance of 8000 and a total of 2500 give 10500, which
						' is rejected.
						If GetPaymentFormControl().TipoFormaPago = 2 And _client.TipoCredito = 4 And _client.PermitirRebasarCredito = 0 AndAlso _client.LimiteCredito < (Variables.VerificarSaldoCliente(Connection, Empresa, GetCustomerCodeControl().IndiceCliente, _datosEmpresa.DecimalImportesVenta) + DocumentTotal) Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 20, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorClienteConLimiteCredito

						End If

						' This uses the same customer conditions but compares the overdue amount,
						' rounded with the company's sales decimals, against the overdue limit.
						If GetPaymentFormControl().TipoFormaPago = 2 And _client.TipoCredito = 4 And _client.PermitirRebasarCredito = 0 AndAlso _client.LimiteVencido < Variables.VerificarVencidoCliente(Connection, Empresa, GetCustomerCodeControl().IndiceCliente, _datosEmpresa.DecimalImportesVenta) Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 21, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorClienteConLimiteVencido

						End If

						' Rejects the document when the customer's actual days late exceed the
						' allowed days late.
						If GetPaymentFormControl().TipoFormaPago = 2 And _client.TipoCredito = 4 And _client.PermitirRebasarCredito = 0 AndAlso _client.DiasAtraso < Variables.VerificarDiasAtraso(Connection, Empresa, GetCustomerCodeControl().IndiceCliente) Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 25, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							Return dcTipoErrorDocumento.ErrorClienteConLimiteVencido

						End If

					End If

					'validar folio de documento afectado (MULTI CFDI SALIDA)
					If _objectType = dcTipoObjeto.Factura AndAlso GetPaymentFormControl().TipoFormaPago = 2 Then
						' A credit invoice needs a valid document type and series for the first
						' applied document. CodigoEntidad returning -1 means it cannot be
						' resolved.
						If Connection.CodigoEntidad(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.DocumentoUno), Empresa, False, "", GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.DocumentoUno), 0, dcTipoFolio.Ninguno, 0) = -1 Then

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 10, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

							ObtenerFichas().BotonSeleccionado(False, False) = 1
							Functions.DarFoco(GetCapturaControl(), False)

							Return dcTipoErrorDocumento.ErrorFolioConsecutivo

						End If

						' A second applied document exists only for payment credit types 2 and 3,
						' so only then is it checked.
						If (GetPaymentFormControl().TipoCredito = 2 Or GetPaymentFormControl().TipoCredito = 3) Then
							If Connection.CodigoEntidad(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.DocumentoDos), Empresa, False, "", GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.DocumentoDos), 0, dcTipoFolio.Ninguno, 0) = -1 Then

								mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 10, "")
								If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

								ObtenerFichas().BotonSeleccionado(False, False) = 1
								Functions.DarFoco(GetCapturaControl(), False)

								Return dcTipoErrorDocumento.ErrorFolioConsecutivo

							End If
						End If
					End If

					'Verificando el inventario para las partidas diferentes a libre
					Dim mensajeInexistente As String = String.Empty
					' ValidateLineStock reports stock problems by code. Codes 1 to 6 each map to a
					' message and an error; any other code passes. Codes 1, 2, 4, 5 and 6
					' substitute the names of the items without stock into a placeholder in the
					' message.
					Select Case DocumentOperations.ValidateLineStock(GetCapturaControl(), _datosEmpresa.ImpedirExistenciaNegativa, _objectType, ObjectSubType, Empresa, Connection.HoraServidor(), mensajeInexistente)

						Case 1

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 17, "")
							mensaje = mensaje.Replace(StringDecoder.GetString(-943704606), mensajeInexistente)
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
							ObtenerFichas().BotonSeleccionado(False, False) = 1
							Return dcTipoErrorDocumento.ErrorCantidadInexistenteHerramienta

						Case 2

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 3, "")
							mensaje = mensaje.Replace(StringDecoder.GetString(-943704606), mensajeInexistente)
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
							ObtenerFichas().BotonSeleccionado(False, False) = 1
							Return dcTipoErrorDocumento.ErrorCantidadInexistente

						' Code 3 uses its message as is, with no item list.
						Case 3

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 18, "")
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
							ObtenerFichas().BotonSeleccionado(False, False) = 1
							Return dcTipoErrorDocumento.ErrorCantidadInexistenteHerramienta

						Case 4

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 16, "")
							mensaje = mensaje.Replace(StringDecoder.GetString(-943704606), mensajeInexistente)
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
							ObtenerFichas().BotonSeleccionado(False, False) = 1
							Return dcTipoErrorDocumento.ErrorCantidadInexistenteHerramienta

						Case 5

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 19, "")
							mensaje = mensaje.Replace(StringDecoder.GetString(-943704606), mensajeInexistente)
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
							ObtenerFichas().BotonSeleccionado(False, False) = 1
							Return dcTipoErrorDocumento.ErrorCantidadInexistenteEstatico

						Case 6

							mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 27, "")
							mensaje = mensaje.Replace(StringDecoder.GetString(-943704606), mensajeInexistente)
							If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
							ObtenerFichas().BotonSeleccionado(False, False) = 1
							Return dcTipoErrorDocumento.ErrorCantidadInexistenteEstatico

					End Select

				End If

				'Validar que no se capture un subtotal menor al linear aplicable
				If _objectSubType = dcSubTipoObjeto.Normal Or _objectSubType = dcSubTipoObjeto.Credito Or _objectSubType = dcSubTipoObjeto.PagoAnticipado Then

					Select Case _objectType

						Case dcTipoObjeto.Cotizacion

							For Each renglon As capLinea In GetCapturaControl().Lineas

								Dim celdaCaptura As celPartida = renglon.Objeto

								' Only visible lines that are not commission or interest lines
								' (TipoComisionInteres 0) are checked against the minimum line
								' price.
								If (celdaCaptura.Visible = 1) And (celdaCaptura.TipoComisionInteres = 0) Then

									' ValidateDiscount receives three numeric values read from the
									' line's columns along with the cell. Only the LineaMinima
									' result stops the save; any other result lets the loop
									' continue.
									Select Case ValidateDiscount(CDec(renglon.Valor(StringDecoder.GetString(-943603841))), "", 0, celdaCaptura, CDec(renglon.Valor(StringDecoder.GetString(-943500053))), CDec(renglon.Valor(StringDecoder.GetString(-943706536))))

										Case dcDescuentoValido.LineaMinima

											mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 24, "")
											If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
											ObtenerFichas().BotonSeleccionado(False, False) = 1
											Return dcTipoErrorDocumento.ErrorCampoRequeridoVacio

									End Select

								End If

							Next

					End Select

				End If

				' New documents with an agreed price and a non-zero subtype compare the agreed
				' price's detail rows with the captured lines.
				If Nuevo AndAlso AgreedPriceId > 0 And ObjectSubType > 0 Then

					Select Case _objectType

						Case dcTipoObjeto.PedidoVenta, dcTipoObjeto.Factura, dcTipoObjeto.SalidaVenta, dcTipoObjeto.Remision, dcTipoObjeto.TransferenciaVenta

							Select Case ObjectSubType

								Case dcTipoObjeto.PedidoVenta, dcTipoObjeto.Factura, dcTipoObjeto.Remision

									Using _t As DataTable = Connection.Consultar(StringDecoder.GetString(-943654260) & CStr(AgreedPriceId) & StringDecoder.GetString(-943605276), True)

										' This uses the raw line count, commission lines included.
										' Fewer agreed-price rows than captured lines means lines
										' were added beyond what was agreed.
										If _t.Rows.Count < GetCapturaControl().TotalLineas() Then

											mensaje = Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 34, "")
											If Not DocumentoEnlace Then MsgBox(mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

											ObtenerFichas().BotonSeleccionado(False, False) = 1
											Return dcTipoErrorDocumento.ErrorDetallePedidoCotizacion

										End If

									End Using

								Case Else

							End Select

						Case Else

					End Select

				End If

		End Select

		' Reached when every check for tag 1 passes, or for any other tag.
		Return dcTipoErrorDocumento.NoError

	End Function

#End Region

End Class
