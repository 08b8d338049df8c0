' Applies an already recorded payment document to the open receivable or payable movements of its
' counterparty, then records the results and any payment-complement data. Cargar prepares tab 0.
' Clicking tab 1 runs CargarListaDocumentos, which reads the payment document into fields and
' fills dgvPagos with that counterparty's open movements. Selecting rows drives MostrarTotales and
' CalcularTotales, which set dcImporteAbono. Guardar validates, then GuardarCampos spreads
' dcImporteAbono over the selected rows inside one transaction, posting charges, payments,
' exchange differences and a fiscal document. After COMMIT, Guardar sends each fiscal document it
' created, so tab 1 must be loaded before saving.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_dcPagoAplicar
	Inherits frmDatos

	''' <summary>
	''' Document type received as mTipoDocumento in Cargar. It decides whether pnDatosProveedor
	''' stays visible, whether the ±0.05 amount check applies, and whether complement entries are
	''' built.
	''' </summary>
	Private tpTipoobjeto As dcTipoObjeto
	''' <summary>
	''' Counterparty index taken from the payment document's Objeto column. It filters the movement
	''' query and is passed to the client lookups and fiscal inserts.
	''' </summary>
	Private ltObjetoFKPagos As Long
	Private tpTipoObjetoPagos As dcTipoObjeto
	''' <summary>
	''' Numero of the payment document being applied. While it is 0, CargarListaDocumentos only
	''' shows a message instead of loading rows.
	''' </summary>
	Private ltIndiceDocumentoAnterior As Long = 0
	Private tpTipoObjetoDocumento As dcTipoObjeto
	Private celCliPro As celCliente
	Private tpEstado As dcEstadoDocumento
	Private dfFecha As Date
	''' <summary>
	''' Payment document Importe, rounded to ItDecimalMoneda decimals. ValidarCampos compares
	''' dcImporteAbono against it.
	''' </summary>
	Private dcTotalDocumento As Decimal = 0
	''' <summary>
	''' Amount to distribute, parsed by CalcularTotales from lbMontoAplicado. GuardarCampos consumes
	''' it row by row.
	''' </summary>
	Private dcImporteAbono As Decimal = 0
	''' <summary>
	''' Stays 6 until AccionForma(0) replaces it with the company's sale or purchase decimals.
	''' </summary>
	Private ItDecimalMoneda As Integer = 6
	''' <summary>
	''' Sum of the selected rows' colAplicar × colTipoCambio, which is the applied amount in the
	''' payment's currency.
	''' </summary>
	Private dcTotalAplicado As Decimal = 0
	''' <summary>
	''' Starts at today and is lowered to the earliest movement date. ActualizarFecha uses it as the
	''' lower bound of the date picker.
	''' </summary>
	Private dfUltimaFechaAplicar As Date
	''' <summary>
	''' Fiscal documents inserted during GuardarCampos. Guardar sends them only after the
	''' transaction commits.
	''' </summary>
	Private ltIndicesMovimientosCXCCXP() As Long = {}
	Private ltIndiceFormaPago As Long
	Private tpTipoconcepto As dcTipoConcepto
	Private ltIndiceBanco As Long
	Private ltIndiceCntAfectar As Long
	Private celComplemento As clsComplementoFiscal
	Private txRFCPagador As String = String.Empty
	''' <summary>
	''' Currency index and exchange rate of the payment document, read in CargarListaDocumentos and
	''' compared with each row's currency.
	''' </summary>
	Private ltIndiceMoneda As Long = 0
	Private dcTipoCambio As Decimal = 0
	''' <summary>
	''' Set from the license check in AccionForma(0). When False, rate edits in ocxMonedaCliente are
	''' ignored and pnSinCobrarPesos is never shown.
	''' </summary>
	Private blComplementoPagoActivado As Boolean = False
	''' <summary>
	''' PAC type of the selected payment series. Pruebas changes how TipoCambioDR and ImportePagado
	''' are computed in GuardarCampos.
	''' </summary>
	Private titpaccomp As dcTipoPAC = dcTipoPAC.Ninguno

	Public Sub New()
		InitializeComponent()

	End Sub


	''' <summary>
	''' Lets the base form load first. It then stores the document type and payment index, prepares
	''' tab 0 and builds the hidden header panel with the client data.
	''' </summary>
	Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal mIndiceDocumentoAnterior As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

		MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, mIndiceDocumentoAnterior, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

		tpTipoobjeto = CType(mTipoDocumento, dcTipoObjeto)

		ltIndiceDocumentoAnterior = mIndiceDocumentoAnterior
		AccionForma(0)

		TerminarCarga(False)
		TituloVentana()


		ObtenerPanelCabecera().Visible = False

		AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 7)
		AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, celCliPro, ltObjetoFKPagos, True, Empresa, 0)
		AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), celCliPro)
	End Sub

	''' <summary>
	''' Cargando is raised while the tab is prepared and its rows loaded, then the base handler runs
	''' with the same arguments.
	''' </summary>
	Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
		Cargando = True

		AccionForma(IndiceContenido)
		CargarListaDocumentos(IndiceContenido)

		Cargando = False

		MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
	End Sub

	''' <summary>
	''' Case 0 is the one-time form setup called from Cargar. Any other tab is only flagged as
	''' prepared, and only the first time.
	''' </summary>
	Private Sub AccionForma(ByVal mIndice As Long)
		Select Case mIndice
			Case 0
				' Amounts use sale decimals for customer owners and purchase decimals otherwise.
				' The grid columns below capture this value, so it must be set first.
				If TipoObjetoPropietario = dcTipoObjeto.Cliente Then
					ItDecimalMoneda = _datosEmpresa.DecimalImportesVenta
				Else
					ItDecimalMoneda = _datosEmpresa.DecimalImportesCompra
				End If

				BotonGeneral()
				If ObtenerFichas().TotalBotones = 0 Then
					Dim mFichas As objFichas.Fichas = ObtenerFichas()
					AppGlobals.AddToolStripButtonFor(Nombre, mFichas, "TituloRenglon1", 1, "TituloRenglon1", String.Empty, 1, Nothing, Nothing, 1)
					EstablecerFichas(mFichas)
				End If

				' The title ends with ":" because TituloVentana cuts at the first colon and
				' appends the client name.
				Me.Text = AppGlobals.Languages.MensajePantallaReferencia("pnCliente", "pnCliente", tpTipoobjeto, String.Empty) & ":"

				MostrarGuardar(False)
				' Grid cells carry two values. colTipo.Tag holds the movement type, colSaldo and
				' colAplicar show amounts in the row currency while their Tag keeps the stored
				' amount, colTipoCambio shows the rate used now while its Tag keeps the movement's
				' own rate, and Moneda.Tag holds the currency index.
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colTipo", 2, 150, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tcEntero, 0, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colReferencia", 4, 80, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tcTexto, 0, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colConcepto", 17, 150, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tcTexto, 0, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "MetodoDePago", 25, 60, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tcTexto, 0, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "Moneda", 23, 50, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tcEntero, 0, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colTipoCambio", 24, 50, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tcDecimal, 4, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colSaldo", 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tcDecimal, ItDecimalMoneda, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colAplicar", 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tcDecimal, ItDecimalMoneda, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colVencimiento", 5, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tcFecha, 0, String.Empty)
				AppGlobals.AddGridColumn(Nombre, dgvPagos, "colSeleccion", 20, 40, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.tcBooleano, 0, String.Empty)

				accBoton.Tag = String.Empty
				OcultarConfig()

				If Not tpTipoobjeto = dcTipoObjeto.PagoCXCliente Then
					pnDatosProveedor.Hide()
				End If

				' The currency control is given the company's exchange-rate decimals and is
				' allowed to change the rate. Its Modificado event repropagates that rate to the
				' grid.
				ocxMonedaCliente.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, True, True)
				ocxMonedaCliente.MostrarGuardar(False)
				ocxMonedaCliente.PermitirCambiarTipoCambio(True)

				blComplementoPagoActivado = LicenseManager.HasPermission("ComplementoPago", Empresa)

			Case Else

				If ObtenerFichas().BotonPreparado(mIndice) Then Return
				ObtenerFichas().BotonPreparado(mIndice) = True

		End Select
	End Sub

	''' <summary>
	''' Does nothing if the tab is already flagged as loaded; Cancelar clears that flag to force a
	''' reload. Only new records load data. For an existing record, tab 1 shows a message and is
	''' marked loaded.
	''' </summary>
	Private Sub CargarListaDocumentos(ByVal mIndice As Long)
		If ObtenerFichas().BotonCargado(mIndice) Then Return

		Dim dfHoy As Date = AppGlobals.Connection.HoraServidor()

		If Nuevo Then
			Select Case mIndice
				Case 1

					If ltIndiceDocumentoAnterior > 0 Then
						' Every field read here feeds GuardarCampos later: counterparty, document
						' type, date, amount, concept, bank, account, payer tax id, currency, rate
						' and complement.
						Using dtFac As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Documentos WHERE Numero=" & ltIndiceDocumentoAnterior, True)
							With dtFac.Rows(0)
								ltObjetoFKPagos = CLng(.Item("Objeto"))
								tpTipoObjetoPagos = CType(.Item("TipoObjetoFK"), dcTipoObjeto)
								tpTipoObjetoDocumento = CType(.Item("TipoObjeto"), dcTipoObjeto)
								dfFecha = CDate(.Item("Fecha"))
								dcTotalDocumento = Decimal.Round(CDec(.Item("Importe")), ItDecimalMoneda, MidpointRounding.AwayFromZero)
								lbMontoPagado.Text = Format(dcTotalDocumento, "N" & ItDecimalMoneda)
								MostrarTotales()
								ltIndiceFormaPago = CLng(.Item("Concepto"))
								ltIndiceBanco = CLng(.Item("Banco"))
								tpTipoconcepto = AppGlobals.Variables.MostrarTipoConcepto(AppGlobals.Connection, CLng(.Item("Concepto")))
								ltIndiceCntAfectar = CLng(.Item("CuentaAfectar"))
								txRFCPagador = CStr(.Item("RFCPagador"))
								ltIndiceMoneda = CLng(.Item("IndiceMoneda"))
								dcTipoCambio = CDec(.Item("TipoCambio"))
								' An existing complement is reused after its relation is cleared.
								' Otherwise an empty one is created so GuardarCampos can always
								' fill it.
								If CStr(.Item("Complementos")).Length > 0 Then
									celComplemento = clsComplementoFiscal.ObtenerObjeto(CStr(.Item("Complementos")))
									celComplemento.BorrarRelacion()
								Else
									celComplemento = New clsComplementoFiscal
								End If
							End With
						End Using

						Dim txTiposDocumento As String = String.Empty
						dfUltimaFechaAplicar = dfHoy.Date

						' Customers see only charge notes and individual payment documents, and
						' suppliers only the payable equivalents. Any other owner type gets no
						' type filter.
						If TipoObjetoPropietario = dcTipoObjeto.Cliente Then
							txTiposDocumento = " AND TipoObjeto IN(" & CInt(dcTipoObjeto.NotaCargoCXC) & "," & CInt(dcTipoObjeto.DocumentoPagoIndividual) & ")"
						End If
						If TipoObjetoPropietario = dcTipoObjeto.Proveedor Then
							txTiposDocumento = " AND TipoObjeto IN(" & CInt(dcTipoObjeto.NotaCargoCXP) & "," & CInt(dcTipoObjeto.DocumentoPagoIndividualCXP) & ")"
						End If

						Dim blAplicaPeso As Boolean = False
						' A currency index that is compared both with the payment currency and
						' with each row's currency to decide when pnSinCobrarPesos appears.
						Dim CobraPesosPagoDoble As Long = DocumentOperations.GetEntityIndex(Empresa)

						' Selects current movements of this counterparty dated no later than the
						' payment, with a balance of at least 0.1, oldest first. GuardarCampos
						' relies on this order.
						Using dtMov As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM MovimientosCXCCXP WHERE Vigente=TRUE AND Fecha<=" & AppGlobals.Functions.FechaMySQL(dfFecha, True) &
																 " AND FechaAplicar<=" & AppGlobals.Functions.FechaMySQL(dfFecha, True) &
																 " AND Objeto=" & ltObjetoFKPagos &
																 " AND TipoObjetoFK=" & CInt(tpTipoObjetoPagos) &
																 " AND Saldo>=0.1" &
																 txTiposDocumento &
																 " AND Empresa=" & Empresa &
																 " ORDER BY Fecha", True)

							dgvPagos.RowCount = dtMov.Rows.Count

							Dim miRenglon As Integer = 0

							For Each rdReferencias As DataRow In dtMov.Rows
								With dgvPagos.Rows(miRenglon).Cells
									.Item("colTipo").Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(rdReferencias("TipoObjeto")))
									.Item("colTipo").Tag = CLng(rdReferencias("TipoObjeto"))

									' The reference is Serie+Folio when no NumeroReferencia
									' exists. Otherwise the installment number is added when there
									' is more than one installment.
									If CStr(rdReferencias("NumeroReferencia")).Length = 0 Then
										.Item("colReferencia").Value = CStr(rdReferencias("Serie")) & CStr(rdReferencias("Folio"))
									Else
										If CInt(rdReferencias("TotalParcialidades")) > 1 Then
											.Item("colReferencia").Value = CStr(rdReferencias("NumeroReferencia")) & " " & CStr(rdReferencias("NumParcialidad"))
										Else
											.Item("colReferencia").Value = CStr(rdReferencias("NumeroReferencia"))
										End If
									End If

									.Item("MetodoDePago").Value = rdReferencias("MetodoDePago")
									.Item("MetodoDePago").Tag = CByte(rdReferencias("TipoMetodoPagoSAT"))

									' The shown balance is converted to the row's currency. For
									' example, a stored Saldo of 1000 at TipoCambio 20 shows
									' 50.00, while Tag keeps 1000.
									.Item("colSaldo").Value = Decimal.Round(CDec(rdReferencias("Saldo")) / CDec(rdReferencias("TipoCambio")), ItDecimalMoneda, MidpointRounding.AwayFromZero)
									.Item("colSaldo").Tag = CDec(rdReferencias("Saldo"))

									' colAplicar starts at the movement's full Importe converted
									' the same way, not at its balance. Tag keeps the rounded
									' stored amount.
									.Item("colAplicar").Value = Decimal.Round(CDec(rdReferencias("Importe")) / CDec(rdReferencias("TipoCambio")), ItDecimalMoneda, MidpointRounding.AwayFromZero)
									.Item("colAplicar").Tag = Decimal.Round(CDec(rdReferencias("Importe")), ItDecimalMoneda, MidpointRounding.AwayFromZero)
									.Item("colSeleccion").Value = False
									.Item("colConcepto").Value = AppGlobals.Variables.MostrarNombreConcepto(AppGlobals.Connection, CLng(rdReferencias("Concepto")))
									.Item("colConcepto").Tag = CLng(rdReferencias("Concepto"))
									.Item("colVencimiento").Value = rdReferencias("FechaVencimiento")
									.Item("Moneda").Value = rdReferencias("Moneda")
									.Item("Moneda").Tag = CLng(rdReferencias("IndiceMoneda"))

									' Rows in the payment's currency take the payment rate. Others
									' take the first non-null of TipoCambioPago, TipoCambioDR and
									' TipoCambioOriginal.
									If ltIndiceMoneda = CLng(rdReferencias("IndiceMoneda")) Then
										.Item("colTipoCambio").Value = dcTipoCambio
									Else
										If Not rdReferencias.IsNull("TipoCambioPago") Then
											.Item("colTipoCambio").Value = CDec(rdReferencias("TipoCambioPago"))
										ElseIf Not rdReferencias.IsNull("TipoCambioDR") Then
											.Item("colTipoCambio").Value = CDec(rdReferencias("TipoCambioDR"))
										Else
											.Item("colTipoCambio").Value = CDec(rdReferencias("TipoCambioOriginal"))
										End If

									End If

									' The first row in a different currency, when the payment is
									' in the CobraPesosPagoDoble currency and complements are
									' active, shows pnSinCobrarPesos and points the currency
									' control at that row's currency and rate. blAplicaPeso limits
									' this to one row.
									If Not blAplicaPeso AndAlso blComplementoPagoActivado AndAlso (Not ltIndiceMoneda = CLng(rdReferencias("IndiceMoneda")) And ltIndiceMoneda = CobraPesosPagoDoble) Then
										pnSinCobrarPesos.Visible = Not ltIndiceMoneda = CLng(rdReferencias("IndiceMoneda")) And ltIndiceMoneda = CobraPesosPagoDoble
										ocxMonedaCliente.IndiceMoneda(CDec(.Item("colTipoCambio").Value)) = CLng(rdReferencias("IndiceMoneda"))
										blAplicaPeso = True
									End If

									.Item("colTipoCambio").Tag = CDec(rdReferencias("TipoCambio"))

									' Tracks the earliest movement date so the picker can go back
									' that far.
									If CDate(rdReferencias("Fecha")).Date < dfUltimaFechaAplicar.Date Then dfUltimaFechaAplicar = CDate(rdReferencias("Fecha"))

								End With

								' The row Tag is the movement Indice used by AgregarCargo,
								' AgregarPago and the complement queries.
								dgvPagos.Rows(miRenglon).Tag = CLng(rdReferencias("Indice"))
								miRenglon += 1
							Next
						End Using

						btFecha.Tag = Now
						btFecha.Text = AppGlobals.Functions.Formato(Now, tvTipoCampo.tcHora, 0, True, False)
					Else

						MsgBox("No ha seleccionado un Documento para aplicar el pago")
					End If

					' Picks the payment series. The last choice is stored under
					' "msTipoCambio"+Empresa, falling back to the first UnidadesSincronizar
					' Nombre. CodigoEntidad returns its folio type, kept in btTipoCambio.Tag, and
					' its PAC series, whose TipoPAC sets titpaccomp.
					Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM UnidadesSincronizar" &
														   " WHERE Empresa=" & Empresa &
														   " AND Objeto=" & CInt(dcTipoObjeto.SeriePagos), True)

						btTipoCambio.Text = CStr(AppGlobals.ReadKeyValue("msTipoCambio" & Empresa, CStr(dt.Rows(0)("Nombre"))))

						Dim tstpPAC As dcTipoFolio
						Dim tslgPAC As Long
						AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.SeriePagos, Empresa, False, String.Empty, btTipoCambio.Text, 0, tstpPAC, tslgPAC)

						btTipoCambio.Tag = tstpPAC

						Using dtPAC As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM SeriesPAC WHERE Indice=" & tslgPAC, True)
							If dtPAC.Rows.Count > 0 Then
								titpaccomp = CType(dtPAC.Rows(0)("TipoPAC"), dcTipoPAC)
							Else
								titpaccomp = dcTipoPAC.Ninguno
							End If
						End Using

					End Using
					' Marks the tab loaded and unmodified, so Guardar returns False until the user
					' selects rows or changes the date or rate.
					AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, celCliPro, ltObjetoFKPagos, True, Empresa, 0)
					AccionForma(1)
					ObtenerFichas().BotonCargado(1) = True
					ObtenerFichas().BotonModificando(1) = False
					tpEstado = dcEstadoDocumento.Vigente
					MostrarGuardar(True)
			End Select

		Else
			Select Case mIndice
				Case 1
					MsgBox("No existe información para este cliente.")
			End Select
			ObtenerFichas().BotonModificando(mIndice) = False
			ObtenerFichas().BotonCargado(mIndice) = True
		End If

	End Sub


	''' <summary>
	''' Returns False for a new record that was never modified, after failed validation or a "No"
	''' answer. Otherwise it saves, sends the created fiscal documents and either closes the form
	''' (new record) or hides Save.
	''' </summary>
	Protected Overrides Function Guardar() As Boolean

		If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False

		If Not ValidarCampos(1) Then Return False

		AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConfirmarGuardar", 31, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Fenleza")
		If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
			Return False
		End If

		Espera_Guardar(True)

		If Not GuardarCampos(1) Then
			' Pairs with the START TRANSACTION issued inside GuardarCampos.
			AppGlobals.Connection.Ejecutar("ROLLBACK", False)
			Espera_Guardar(False)
			Return False
		End If

		Guardado(Indice, Nuevo)

		Espera_Guardar(False)
		ObtenerFichas().BotonModificando(1) = False

		' Sending runs after COMMIT because it rereads by index the MovimientosCXCCXP rows
		' inserted inside the transaction.
		If ltIndicesMovimientosCXCCXP.Length > 0 Then
			For Each IndiceMovimiento As Long In ltIndicesMovimientosCXCCXP
				CargarcuadreCreditos(True, IndiceMovimiento)
			Next
		End If


		If Nuevo Then
			AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
			Nuevo = False
			Close()
		Else
			MostrarGuardar(False)


		End If

		' Disposes trackers registered under the complement and account-statement form names once
		' the movements have changed.
		AppGlobals.DisposeTrackersNamed("frm_dcComplementoPagos")
		AppGlobals.DisposeTrackersNamed("frm_dcEstadoCuenta")

		Return MyBase.Guardar()

	End Function

	''' <summary>
	''' Tabs that were not modified pass without checks.
	''' </summary>
	Private Function ValidarCampos(ByVal mIndice As Long) As Boolean
		If Not ObtenerFichas().BotonModificando(mIndice) Then Return True

		Select Case mIndice
			Case 1
				' On a field error, the tab holding the field is selected and the field gets
				' focus.
				Dim mValidacion As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, "Principal", False)

				If Not mValidacion.Valido Then
					ObtenerFichas().BotonSeleccionado(False, False) = mValidacion.IndiceContenido
					MsgBox(AppGlobals.Variables.MostrarSistema("ValidacionCampos", mValidacion.MensajeError), MsgBoxStyle.Information, "Fenleza")
					AppGlobals.Functions.DarFoco(mValidacion.Objeto, True)
					Return False
				End If

				If Not CalcularTotales() Then
					ObtenerFichas().BotonSeleccionado(False, False) = 1
					MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Validaciones", 12, String.Empty), MsgBoxStyle.Information, "Fenleza")
					Return False
				End If

				' The applied amount must be within 0.05 of the document total, except for credit
				' notes. With a total of 1000.00, 999.96 passes and 999.90 fails.
				If (dcImporteAbono < dcTotalDocumento - 0.05 Or dcImporteAbono > dcTotalDocumento + 0.05) And Not tpTipoobjeto = dcTipoObjeto.NotaCreditoCXC And Not tpTipoobjeto = dcTipoObjeto.NotaCreditoCXP Then
					MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Validaciones", 34, String.Empty), MsgBoxStyle.Information, "Fenleza")
					Return False
				End If

				' Takes the payment-method code of the first selected row. On the first selected
				' row with a different code, the user confirms mixing methods; "No" cancels the
				' save and "Yes" ends the check.
				Dim miTipoObjeto As Byte = 0

				For Each dgvRow As DataGridViewRow In dgvPagos.Rows
					If CBool(dgvRow.Cells("colSeleccion").Value) Then
						If miTipoObjeto = 0 Then
							miTipoObjeto = CByte(dgvRow.Cells("MetodoDePago").Tag)
						End If

						If miTipoObjeto <> CByte(dgvRow.Cells("MetodoDePago").Tag) Then
							If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Validaciones", 36, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Fenleza") = MsgBoxResult.No Then
								Return False
							End If
							Exit For
						End If
					End If

				Next

		End Select

		Return True

	End Function

	''' <summary>
	''' Runs only for a modified tab 1 and opens the transaction that Guardar commits or rolls back.
	''' The complement total is reset to 0 first because it accumulates per row.
	''' </summary>
	Private Function GuardarCampos(ByVal mIndice As Long) As Boolean
		If Not ObtenerFichas().BotonModificando(mIndice) Then Return True

		Select Case mIndice
			Case 1

				' Only the date part of the chosen timestamp is used for the charges and payments.
				' The full value is still written to movement dates below.
				Dim dfAplicar As Date = CDate(btFecha.Tag).Date
				Dim miEmpresa As Long = DocumentOperations.GetEntityIndex(Empresa)

				celComplemento.ImportePagado = 0
				celComplemento.VersionPago = 1

				AppGlobals.Connection.Ejecutar("START TRANSACTION", False)

				' ImporteAbono is the remainder in payment currency, consumed by miImporteaPAG.
				' dcTotalRestan is the remainder written to MontoPendiente, consumed by
				' dcImporteAplicar.
				Dim ImporteAbono As Decimal = dcImporteAbono
				Dim dcTotalRestan As Decimal = dcImporteAbono

				' Rows were loaded oldest first, so walking backwards pays the newest movements
				' first until the amount runs out.
				For inRow As Integer = dgvPagos.Rows.Count - 1 To 0 Step -1

					Dim dgvRow As DataGridViewRow = dgvPagos.Rows(inRow)

					If CBool(dgvRow.Cells("colSeleccion").Value) Then


						Dim miIndiceMoneda As Long = CLng(dgvRow.Cells("Moneda").Tag)
						' miTipoCambio is the ratio of the movement's rate to the rate used now. A
						' Tag of 20 and a Value of 18 give 1.111111.
						Dim miTipoCambio As Decimal = CDec(dgvRow.Cells("colTipoCambio").Tag) / CDec(dgvRow.Cells("colTipoCambio").Value)
						Dim miTipoCambPeso As Decimal = CDec(dgvRow.Cells("colTipoCambio").Tag)
						Dim cimporteAPAGRM1 As Decimal = CDec(dgvRow.Cells("colTipoCambio").Value)


						' The row amount is converted to payment currency and capped at what is
						' left. colAplicar 50 at rate 18 gives 900, and with 700 left it becomes
						' 700. Dividing back gives miImporteaPAGM1 = 38.888889.
						Dim miImporteaPAG As Decimal = Decimal.Round(CDec(dgvRow.Cells("colAplicar").Value) * cimporteAPAGRM1, ItDecimalMoneda, MidpointRounding.AwayFromZero)

						If miImporteaPAG > ImporteAbono Then miImporteaPAG = ImporteAbono

						Dim miImporteaPAGM1 As Decimal = Decimal.Round(miImporteaPAG / cimporteAPAGRM1, ItDecimalMoneda, MidpointRounding.AwayFromZero)

						Dim miImportePagoM1 As Decimal = CDec(dgvRow.Cells("colAplicar").Value) * cimporteAPAGRM1
						If miImportePagoM1 > ImporteAbono Then miImportePagoM1 = ImporteAbono

						Dim miImportePago As Decimal = miImportePagoM1 / cimporteAPAGRM1

						Dim mitcc As Decimal = 0


						If CLng(dgvRow.Cells("Moneda").Tag) = miIndiceMoneda Then
							mitcc = CDec(dgvRow.Cells("colTipoCambio").Tag)
						ElseIf miIndiceMoneda = miEmpresa Then
							mitcc = cimporteAPAGRM1
						Else
							mitcc = miTipoCambio
						End If

						' The stored balance is expressed at the current rate. A balance of 1000
						' with a ratio of 20/18 gives 900.
						Dim miImporteComplemento As Decimal = CDec(dgvRow.Cells("colSaldo").Tag) / miTipoCambio

						' miImportePago × ratio × current rate equals miImportePago × the
						' movement's own rate, capped at the stored balance. 38.888889 × 20 gives
						' 777.78.
						Dim miImporteAplicaM1 As Decimal = (miImportePago * miTipoCambio) * cimporteAPAGRM1
						If miImporteAplicaM1 > CDec(dgvRow.Cells("colSaldo").Tag) Then miImporteAplicaM1 = CDec(dgvRow.Cells("colSaldo").Tag)

						Dim miImporteAplicaPM1 As Decimal = Decimal.Round(miImporteaPAGM1 * cimporteAPAGRM1, ItDecimalMoneda, MidpointRounding.AwayFromZero)
						' The same paid amount at the current rate (38.888889 × 18 = 700), capped
						' at the balance from the line above. The gap between this and
						' miImporteAplicaM1 is the exchange difference.
						Dim dcImporteAplicar As Decimal = miImportePago * cimporteAPAGRM1
						If dcImporteAplicar > miImporteComplemento Then dcImporteAplicar = miImporteComplemento

						AppGlobals.Connection.AgregarCargo(CLng(dgvRow.Tag), ltIndiceDocumentoAnterior, tpTipoObjetoDocumento, dcImporteAplicar, dfAplicar, CType(dgvRow.Cells("colTipo").Tag, dcTipoObjeto), dfAplicar, Empresa, False)
						AppGlobals.Connection.AgregarPago(ltIndiceDocumentoAnterior, CLng(dgvRow.Tag), CType(dgvRow.Cells("colTipo").Tag, dcTipoObjeto), dcImporteAplicar, dfAplicar, tpTipoObjetoDocumento, dfAplicar, Empresa, False)

						Using mfImpuestos As New clsImpuestosDocumento(AppGlobals.Connection, ltIndiceDocumentoAnterior)
							' A current-rate value above the original-rate value posts an exchange
							' gain, and a lower value posts a loss, for the difference rounded to
							' 6 decimals. For example, 700 against 777.78 records a loss of 77.78.
							If dcImporteAplicar > miImporteAplicaM1 Then
								Dim tpdocTipoObjeto As dcTipoObjeto
								Dim ImporteDiferencia As Decimal

								If tpTipoObjetoPagos = dcTipoObjeto.Cliente Then
									tpdocTipoObjeto = dcTipoObjeto.UtilidadCambiariaCXC
								Else
									tpdocTipoObjeto = dcTipoObjeto.UtilidadCambiariaCXP
								End If

								ImporteDiferencia = Decimal.Round(dcImporteAplicar - miImporteAplicaM1, 6, MidpointRounding.AwayFromZero)
								DocumentOperations.InsertPaymentDocument(tpdocTipoObjeto, Empresa, mfImpuestos, ImporteDiferencia, ltObjetoFKPagos, tpTipoObjetoPagos, miEmpresa, ltIndiceCntAfectar, CLng(dgvRow.Tag), CType(dgvRow.Cells("colTipo").Tag, dcTipoObjeto))

							ElseIf dcImporteAplicar < miImporteAplicaM1 Then

								Dim tpdocTipoObjeto As dcTipoObjeto
								Dim ImporteDiferencia As Decimal

								If tpTipoObjetoPagos = dcTipoObjeto.Cliente Then
									tpdocTipoObjeto = dcTipoObjeto.PerdidaCambiariaCXC
								Else
									tpdocTipoObjeto = dcTipoObjeto.PerdidaCambiariaCXP
								End If

								ImporteDiferencia = Decimal.Round(miImporteAplicaM1 - dcImporteAplicar, 6, MidpointRounding.AwayFromZero)
								DocumentOperations.InsertPaymentDocument(tpdocTipoObjeto, Empresa, mfImpuestos, ImporteDiferencia, ltObjetoFKPagos, tpTipoObjetoPagos, miEmpresa, ltIndiceCntAfectar, CLng(dgvRow.Tag), CType(dgvRow.Cells("colTipo").Tag, dcTipoObjeto))
							End If
						End Using

						Dim miCFDIPAGO As New clsComplementoFiscal.CFDIPagado With {.IndiceDocumento = CLng(dgvRow.Tag)}

						' Reads the movement again, joined to FacturasEnc, to get its fiscal
						' attributes.
						Using dtConceptoCFDI As DataTable = AppGlobals.Connection.Consultar("SELECT MovimientosCXCCXP.*,FacturasEnc.FechaCancelar" &
														   " FROM MovimientosCXCCXP " &
														   " LEFT JOIN FacturasEnc ON FacturasEnc.Indice=MovimientosCXCCXP.Objeto " &
														   " WHERE MovimientosCXCCXP.Indice=" & CLng(dgvRow.Tag), True)
							With dtConceptoCFDI.Rows(0)
								Dim bynumpar As Byte = CByte(.Item("TipoMetodoPagoSAT"))
								Dim bypartalidad As Byte = CByte(.Item("TipoParcialidad"))

								' A zero payment-method code is treated as 2 and a zero
								' installment type as 1, which matters for the complement checks
								' further down.
								If bynumpar = 0 Then
									bynumpar = 2
								End If

								If bypartalidad = 0 Then
									bypartalidad = 1
								End If

								Dim CFDIcancel As Long = 0
								Dim pagosCantidadParidad As Decimal = 0

								' When RelCancelado points to a different movement, that movement
								' receives the partial amount and date and loses its
								' EstadoCreditos and DocumentosRel rows. The previous balance then
								' comes from ImpSaldoAnt and MonedaDR instead of this movement's
								' Importe and MonedaDocumento.
								If Not CLng(dgvRow.Tag) = CLng(.Item("RelCancelado")) And CLng(.Item("RelCancelado")) > 0 Then
									pagosCantidadParidad = CDec(.Item("ImpSaldoAnt"))
									AppGlobals.Connection.Ejecutar("UPDATE MovimientosCXCCXP SET ImporteParcialidad=" & miImporteAplicaM1 &
												 ",Fecha=" & AppGlobals.Functions.FechaHoraMySQL(CDate(btFecha.Tag), True) & " WHERE Indice=" & CLng(.Item("RelCancelado")) & " AND Estado<>6", False)
									AppGlobals.Connection.Ejecutar("DELETE FROM EstadoCreditos WHERE Objeto=" & CLng(.Item("RelCancelado")) & " AND Estado<>6", False)
									AppGlobals.Connection.Ejecutar("DELETE FROM DocumentosRel WHERE IDRelacion1=" & CLng(.Item("RelCancelado")) & " AND Estado<>6", False)
									CFDIcancel = CLng(.Item("RelCancelado"))
									miCFDIPAGO.ImpSaldoAnt = Decimal.Round(pagosCantidadParidad / miTipoCambPeso, ItDecimalMoneda, MidpointRounding.AwayFromZero)
									miCFDIPAGO.MonedaDR = CStr(.Item("MonedaDR"))
								Else
									pagosCantidadParidad = CDec(.Item("Importe"))
									CFDIcancel = CLng(dgvRow.Tag)
									miCFDIPAGO.ImpSaldoAnt = Decimal.Round(CDec(.Item("Importe")) / miTipoCambPeso, ItDecimalMoneda, MidpointRounding.AwayFromZero)
									miCFDIPAGO.MonedaDR = CStr(.Item("MonedaDocumento"))
								End If

								' If the amount applied at the original rate equals the reference
								' amount to 2 decimals, the movement counts as fully paid: its
								' date is set, and for types other than DocumentoPagoIndividual
								' the earlier workflow steps are completed. Otherwise only the
								' partial amount and FechaAplicar are stored.
								If Decimal.Round(miImporteAplicaM1, 2) = Decimal.Round(pagosCantidadParidad, 2) Then
									AppGlobals.Connection.Ejecutar("UPDATE MovimientosCXCCXP SET Fecha=" & AppGlobals.Functions.FechaHoraMySQL(CDate(btFecha.Tag), True) & " WHERE Indice=" & CLng(dgvRow.Tag) & " AND Estado<>6", False)

									If CInt(dgvRow.Cells("colTipo").Tag) <> dcTipoObjeto.DocumentoPagoIndividual Then
										Dim lineaFlujo As New clsLineaFlujoTrabajo(CLng(.Item("EncabezadoDocumento")), CLng(dgvRow.Tag), CType(dgvRow.Cells("colTipo").Tag, dcTipoObjeto), AppGlobals.Connection)
										lineaFlujo.DesactivarProcesosAnteriores(flEstadoPaso.Completado)
										lineaFlujo.Dispose()
										lineaFlujo = Nothing


									End If

								Else
									AppGlobals.Connection.Ejecutar("UPDATE MovimientosCXCCXP SET ImporteParcialidad=" & miImporteAplicaM1 &
												 ",FechaAplicar=" & AppGlobals.Functions.FechaHoraMySQL(CDate(btFecha.Tag), True) & " WHERE Indice=" & CLng(dgvRow.Tag) & " AND Estado<>6", False)

								End If

								' Document id, series and folio come from the movement chosen
								' above. If the join finds no row, the entry keeps no IDDocumento
								' and fails the ComplementoPago check later.
								Using dtDocumento As DataTable = AppGlobals.Connection.Consultar("SELECT MovimientosCXCCXP.*,Documentos.Documento FROM MovimientosCXCCXP " &
												   " INNER JOIN Documentos ON Documentos.Numero=MovimientosCXCCXP.Objeto" &
												   " WHERE MovimientosCXCCXP.Indice=" & CFDIcancel, True)
									If dtDocumento.Rows.Count > 0 Then
										Dim miRow As DataRow = dtDocumento.Rows(0)

										miCFDIPAGO.IDDocumento = CStr(miRow.Item("Documento"))
										miCFDIPAGO.Serie = CStr(miRow.Item("Serie"))
										miCFDIPAGO.Folio = CStr(miRow.Item("Folio"))
										miRow = Nothing

										miCFDIPAGO.ImpPagado = Decimal.Round(miImporteaPAGM1, ItDecimalMoneda, MidpointRounding.AwayFromZero)
										miCFDIPAGO.ImpSaldoInsoluto = Decimal.Round(miCFDIPAGO.ImpSaldoAnt - miCFDIPAGO.ImpPagado, ItDecimalMoneda, MidpointRounding.AwayFromZero)


										' The rate for the paid document is the payment rate when
										' the row is in the base index and that rate is not 1. It
										' is 1 when the currencies match. Otherwise it is
										' ImpPagado / miImporteAplicaPM1 rounded to 6 decimals.
										If DocumentOperations.GetEntityIndex(Empresa) = miIndiceMoneda And Not dcTipoCambio = 1 Then

											miCFDIPAGO.TipoCambioDR = dcTipoCambio

										ElseIf ltIndiceMoneda = miIndiceMoneda Then
											miCFDIPAGO.TipoCambioDR = 1
										Else

											miCFDIPAGO.TipoCambioDR = Decimal.Round(miCFDIPAGO.ImpPagado / miImporteAplicaPM1, 6, MidpointRounding.AwayFromZero)

											' Outside test PACs the rate is raised in steps of
											' 0.000001 until ImpPagado / rate no longer exceeds
											' the paid amount. With 10 / 30, 0.333333 gives
											' 30.00003, so it becomes 0.333334, which gives
											' 29.99994.
											If titpaccomp <> dcTipoPAC.Pruebas Then

												While miCFDIPAGO.ImpPagado / miCFDIPAGO.TipoCambioDR > miImporteAplicaPM1
													miCFDIPAGO.TipoCambioDR += 0.000001D
												End While

											End If

										End If

										' An overpayment would give a negative remaining balance.
										' Instead the remaining balance becomes 0 and the previous
										' balance is set to the amount paid.
										If miCFDIPAGO.ImpSaldoInsoluto < 0 Then
											miCFDIPAGO.ImpSaldoInsoluto = 0
											miCFDIPAGO.ImpSaldoAnt = miCFDIPAGO.ImpPagado
										End If

									End If
								End Using

								' Complement entries are built only for customer payments with a
								' Cobro concept on documents dated from FechaReforma2012 on.
								If tpTipoobjeto = dcTipoObjeto.PagoCXCliente And tpTipoconcepto = dcTipoConcepto.Cobro AndAlso CDate(.Item("FechaDocumento")) >= AppGlobals.Variables.FechaReforma2012 Then
									Dim byGenerarCFDIPago As Byte = 0

									' With a non-complement series, only installment documents
									' with codes 2/2 and more than one installment qualify. With a
									' ComplementoPago series, rows qualify when the method code is
									' 2, a document id was found and MetodoDePago is not "PUE".
									If CByte(btTipoCambio.Tag) <> dcTipoFolio.ComplementoPago Then
										If bynumpar = 2 And bypartalidad = 2 And CInt(.Item("TotalParcialidades")) > 1 Then
											byGenerarCFDIPago = 1
										End If
									ElseIf CByte(btTipoCambio.Tag) = dcTipoFolio.ComplementoPago And bynumpar = 2 AndAlso miCFDIPAGO.IDDocumento IsNot Nothing AndAlso miCFDIPAGO.IDDocumento.Length > 0 AndAlso CStr(.Item("MetodoDePago")) <> "PUE" Then
										byGenerarCFDIPago = 1
									End If

									miCFDIPAGO.MetodoDePagoDR = CStr(.Item("MetodoDePago"))
									miCFDIPAGO.NumParcialidad = CInt(.Item("NumParcialidad"))

									If byGenerarCFDIPago = 1 Then

										celComplemento.CFDIPagados.Add(miCFDIPAGO)

										If celComplemento IsNot Nothing Then
											celComplemento.Configurado = True
										End If

										' ImportePagado is accumulated in payment currency. Same
										' currency adds the row amount, a movement rate of 1
										' divides by the payment rate, and otherwise it multiplies
										' by the current rate. For test PACs, different currencies
										' use ImpPagado / TipoCambioDR rounded to 2.
										If titpaccomp <> dcTipoPAC.Pruebas Then
											If ltIndiceMoneda = miIndiceMoneda Then
												celComplemento.ImportePagado += miImporteaPAGM1
											ElseIf miTipoCambPeso = 1 Then
												celComplemento.ImportePagado += miImporteaPAGM1 / dcTipoCambio
											Else
												celComplemento.ImportePagado += miImporteaPAGM1 * cimporteAPAGRM1
											End If

										ElseIf ltIndiceMoneda = miIndiceMoneda Then
											celComplemento.ImportePagado += miImporteaPAGM1
										Else
											celComplemento.ImportePagado += Decimal.Round(miCFDIPAGO.ImpPagado / miCFDIPAGO.TipoCambioDR, 2, MidpointRounding.AwayFromZero)
										End If
									End If
								End If

							End With
						End Using

						' Remainders under 0.1 count as zero. The payment document's pending
						' amount is rewritten and its credit-state and relation rows cleared on
						' every row. The loop stops once 0.1 or less of the payment remains.
						dcTotalRestan -= dcImporteAplicar
						If dcTotalRestan < 0.1 Then dcTotalRestan = 0

						AppGlobals.Connection.Ejecutar("UPDATE Documentos SET MontoPendiente=" & dcTotalRestan & " WHERE Numero=" & ltIndiceDocumentoAnterior & " AND Estado<>6", False)
						AppGlobals.Connection.Ejecutar("DELETE FROM EstadoCreditos WHERE Objeto=" & ltIndiceDocumentoAnterior & " AND Estado<>6", False)
						AppGlobals.Connection.Ejecutar("DELETE FROM DocumentosRel WHERE IDRelacion1=" & ltIndiceDocumentoAnterior & " AND Estado<>6", False)
						ImporteAbono -= miImporteaPAG

						If ImporteAbono <= 0.1D Then Exit For

					End If

				Next

				' A fiscal document is inserted only when at least one entry qualified. Its id is
				' queued so Guardar sends it after COMMIT.
				If celComplemento.Configurado AndAlso celComplemento.TienePagados Then


					Using mfImpuestos As New clsImpuestosDocumento(AppGlobals.Connection, ltIndiceDocumentoAnterior)
						Dim miImporteRound As Decimal = Decimal.Round(celComplemento.ImportePagado, ItDecimalMoneda, MidpointRounding.AwayFromZero)

						Dim LongId As Long = DocumentOperations.InsertFiscalDocument(Empresa, ltObjetoFKPagos, ltIndiceDocumentoAnterior, tpTipoObjetoDocumento, btTipoCambio.Text, ltIndiceMoneda, dcTipoCambio, miImporteRound, mfImpuestos, ltIndiceFormaPago, ltIndiceBanco, ltIndiceCntAfectar, 0, ltIndiceDocumentoAnterior, ltIndiceDocumentoAnterior, 2, 0, txRFCPagador, celComplemento)
						CargarListadosCXXC(LongId)
					End Using
				End If


				AppGlobals.Connection.Ejecutar("COMMIT", False)
		End Select
		Return True
	End Function

	''' <summary>
	''' Editing always returns to tab 1 and shows the Save button.
	''' </summary>
	Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)

		Select Case IndiceContenido
			Case 1
				ObtenerFichas().BotonSeleccionado(False, False) = 1
		End Select

		MostrarGuardar(True)

	End Sub

	''' <summary>
	''' Reloading from the database discards the unsaved selections and dates, because the loaded
	''' flag is cleared first.
	''' </summary>
	Protected Overrides Sub Cancelar()
		If ObtenerFichas().BotonModificando(1) Then
			ObtenerFichas().BotonCargado(1) = False

			CargarListaDocumentos(1)
		End If

		MostrarGuardar(False)
	End Sub

	Protected Overrides Sub TituloVentana()
		' Keeps the text up to the first colon and appends the client's name, so "Cliente:Old"
		' becomes "Cliente:New".
		Me.Text = Me.Text.Substring(0, InStr(Me.Text, ":") - 1) & ":" & celCliPro.RazonSocial
	End Sub

	''' <summary>
	''' Any change from the currency control flags tab 1 as modified. Senders other than
	''' pnSinCobrarPesos move focus on with a Tab key. ocxMonedaCliente_Modificado also handles this
	''' event.
	''' </summary>
	Private Sub Control_Modificado(ByVal sender As System.Object, ByVal Cargando As Boolean) Handles ocxMonedaCliente.Modificado

		ObtenerFichas().BotonModificando(1) = True

		Dim Objeto As String = (CType(sender, Control)).Name

		Select Case Objeto

			Case "pnSinCobrarPesos"

			Case Else
				SendKeys.Send("{tab}")
		End Select

	End Sub

	Private Sub pnTotales_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
		accBoton.Hide()
	End Sub

	Protected Overrides Sub BorrarPrincipal()
		MyBase.BorrarPrincipal()

	End Sub


	''' <summary>
	''' Hides accBoton when focus leaves the totals panel.
	''' </summary>
	Private Sub pnFechas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnTotales.Leave
		accBoton.Hide()
	End Sub


	Public Overrides ReadOnly Property Nombre() As String
		Get
			Return "frm_dcPagoAplicar"
		End Get
	End Property

	''' <summary>
	''' Ignores clicks that arrive after the form has been disposed.
	''' </summary>
	Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
		If Me.IsDisposed Then Return
		MyBase.BotonClick(mNombre, IndiceContenido)
	End Sub

	Private Sub btBorrarRenglones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim blTodosSeleccionados As Boolean = CalcularTotales()
	End Sub

	''' <summary>
	''' Sums the selected rows in payment currency. With a total of 1000 and 1200 applied, the
	''' applied label shows 1000 and lbTotales shows the 200 excess. When less is applied, it shows
	''' the applied amount and "EN RESTO".
	''' </summary>
	Private Sub MostrarTotales()
		dcTotalAplicado = 0

		For Each dgvRow As DataGridViewRow In dgvPagos.Rows
			With dgvRow
				If CBool(.Cells("colSeleccion").Value) Then
					dcTotalAplicado += CDec(.Cells("colAplicar").Value) * CDec(.Cells("colTipoCambio").Value)
				End If
			End With
		Next

		dcTotalAplicado = Decimal.Round(dcTotalAplicado, ItDecimalMoneda, MidpointRounding.AwayFromZero)

		lbMontoPagado.Text = Format(dcTotalDocumento, "N" & ItDecimalMoneda)
		If dcTotalDocumento > dcTotalAplicado Then
			lbMontoAplicado.Text = Format(dcTotalAplicado, "N" & ItDecimalMoneda)
			lbTotales.Text = "EN RESTO"
		Else
			lbMontoAplicado.Text = Format(dcTotalDocumento, "N" & ItDecimalMoneda)
			lbTotales.Text = Format(dcTotalAplicado - dcTotalDocumento, "N" & ItDecimalMoneda)
		End If
	End Sub


	''' <summary>
	''' dcImporteAbono is the applied label parsed after removing commas, so it equals the smaller
	''' of the document total and the applied sum as displayed, for example "1,000.00" → 1000.
	''' </summary>
	Private Function CalcularTotales() As Boolean
		Dim dcTotalPagar As Decimal = 0

		If dcTotalDocumento > dcTotalAplicado Then
			dcTotalPagar = dcTotalAplicado
		Else
			dcTotalPagar = dcTotalDocumento
		End If

		Me.dcImporteAbono = CDec(lbMontoAplicado.Text.Replace(",", String.Empty))

		Return True

	End Function

	''' <summary>
	''' Header clicks (row -1) are ignored. Toggling a selection recalculates both totals and marks
	''' the tab as modified.
	''' </summary>
	Private Sub dgvPagos_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPagos.CellClick

		If e.RowIndex < 0 Then Return

		Dim nombreColumna As String = dgvPagos.Columns(e.ColumnIndex).Name

		Select Case nombreColumna
			Case "colSeleccion"
				dgvPagos.Rows(e.RowIndex).Cells("colSeleccion").Value = Not CBool(dgvPagos.Rows(e.RowIndex).Cells("colSeleccion").Value)

				MostrarTotales()
				CalcularTotales()
				ObtenerFichas().BotonModificando(1) = True
		End Select

	End Sub

	''' <summary>
	''' Works only while Save is visible. The date button opens the picker, and the series button
	''' opens a series search that reports back to btBusquedas_Seleccionados as form 1.
	''' </summary>
	Private Sub btOpciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFecha.Click, btTipoCambio.Click

		If Not GuardarVisible Then Return

		Select Case CType(sender, Button).Name

			Case "btFecha"
				ActualizarFecha()
			Case "btTipoCambio"

				AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.SeriesFolios, Empresa, 0, 0, AddressOf btBusquedas_Seleccionados, True, 1, "SeriesPagos", Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)

		End Select
	End Sub


	''' <summary>
	''' Column 1 of the first selected value is the series name. Its folio type and PAC type are
	''' resolved, and the name is stored under the key that CargarListaDocumentos reads on the next
	''' load.
	''' </summary>
	Private Sub btBusquedas_Seleccionados(ByVal mEmpresa As Long, ByVal Forma As Integer, ByVal ListaSeleccionados As Microsoft.VisualBasic.Collection, ByRef Cancelado As Boolean)

		If ListaSeleccionados.Count = 0 Then Return

		Dim mValores As celValores = CType(ListaSeleccionados(1), celValores)

		Select Case Forma

			Case 1
				btTipoCambio.Text = mValores.ColN(1)
				Dim tpTipoFolio As dcTipoFolio
				Dim idpaccomp As Long
				AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.SeriePagos, Empresa, False, String.Empty, btTipoCambio.Text, 0, tpTipoFolio, idpaccomp)

				Using dtPAC As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM SeriesPAC WHERE Indice=" & idpaccomp, True)
					If dtPAC.Rows.Count > 0 Then
						titpaccomp = CType(dtPAC.Rows(0)("TipoPAC"), dcTipoPAC)
					Else
						titpaccomp = dcTipoPAC.Ninguno
					End If
				End Using

				btTipoCambio.Tag = tpTipoFolio

				AppGlobals.WriteKeyValue("msTipoCambio" & Empresa, mValores.ColN(1))

		End Select
	End Sub

	''' <summary>
	''' Shows the picker without blocking, disables the rest of the UI and pumps events every
	''' PollIntervalMs until the picker closes. The allowed range runs from dfUltimaFechaAplicar to
	''' today. Returns False if the picker was cancelled.
	''' </summary>
	Private Function ActualizarFecha() As Boolean
		If Not GuardarVisible Then Return False

		Dim dfHoy As Date = AppGlobals.Connection.HoraServidor()

		Using frmFechaHora As New frmSeleccionarFechaHora
			With frmFechaHora
				AddHandler .Seleccionados, AddressOf btFecha_Seleccionados
				.Fecha = CDate(btFecha.Tag)
				.Cargar(dfUltimaFechaAplicar, dfHoy.Date, True, 0, False)
				AppGlobals.Functions.CentrarForma(Me, frmFechaHora)
				.ShowInTaskbar = False
				.Show(Me)
				GeneralHabilitado(False)
				Do While .Abierto
					Application.DoEvents()
					Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
				Loop
				GeneralHabilitado(True)
				RemoveHandler .Seleccionados, AddressOf btFecha_Seleccionados

				If .Cancelado Then
					Return False
				End If
			End With
		End Using

		Return True
	End Function

	''' <summary>
	''' Descending selections are ignored. The chosen value goes into btFecha.Tag, which
	''' GuardarCampos and ValidarFecha read.
	''' </summary>
	Private Sub btFecha_Seleccionados(ByVal dfFecha As Date, ByVal blDescendente As Boolean, ByVal itOpcion As Integer)
		If blDescendente Then Return

		btFecha.Tag = dfFecha
		btFecha.Text = AppGlobals.Functions.Formato(dfFecha, tvTipoCampo.tcHora, 0, True, False)
		ObtenerFichas().BotonModificando(1) = True
		AppGlobals.Functions.DarFoco(btTipoCambio, False)
	End Sub

	''' <summary>
	''' Grows the array by one slot and stores the id at the end. A length of 2 becomes 3, and the
	''' id goes to index 2.
	''' </summary>
	Private Sub CargarListadosCXXC(ByVal IndiceMovimientoCXXC As Long)
		ReDim Preserve ltIndicesMovimientosCXCCXP(ltIndicesMovimientosCXCCXP.Length)
		ltIndicesMovimientosCXCCXP(ltIndicesMovimientosCXCCXP.Length - 1) = IndiceMovimientoCXXC
	End Sub

	''' <summary>
	''' Movements in state 2, 4 or 6 must pass ValidarFecha before being queued. Guardar passes
	''' True, so both inverted flags go to QueueSend as False.
	''' </summary>
	Private Function CargarcuadreCreditos(ByVal blEstadoCredito As Boolean, ByVal IndiceMovimientoCXXC As Long) As Boolean
		Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM MovimientosCXCCXP WHERE Indice=" & IndiceMovimientoCXXC, True)
			If dt.Rows.Count = 0 Then Return False

			With dt.Rows(0)
				Select Case CByte(.Item("Estado"))
					Case 2, 4, 6
						If Not ValidarFecha(IndiceMovimientoCXXC, CLng(.Item("IndiceObjeto"))) Then Return False
				End Select

				Dim rdlistaprecios As New DocumentSender
				rdlistaprecios.QueueSend(IndiceMovimientoCXXC, CType(.Item("TipoObjeto"), dcTipoObjeto), Not blEstadoCredito, Not blEstadoCredito, 0, Nothing)
			End With
		End Using
	End Function

	''' <summary>
	''' Dates before 2011 are rejected. Then each folio type is checked by its own service: invoices
	''' by a status check or flagged-record check depending on FechaReforma2012, notes by stamping
	''' and payment complements by emission. Other types pass.
	''' </summary>
	Private Function ValidarFecha(ByVal IndiceMovimiento As Long, ByVal IndiceObjeto As Long) As Boolean
		If CDate(btFecha.Tag).Year < 2011 Then
			MsgBox("La Fecha Menor Permitida para Afect Contable es el 01-01-2011 en Adelante")
			Return False
		End If

		Dim dfFechaDocumento As Date = Nothing
		Dim txDocumentoFolio As String = String.Empty
		Dim tpEstadoDocumento As dcEstadoDocumento
		Dim tpDocumento As dcTipoFolio

		Using dtDocumento As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM MovimientosCXCCXP" &
													   " WHERE Indice=" & IndiceMovimiento, True)
			With dtDocumento.Rows(0)

				tpDocumento = CType(.Item("Documento"), dcTipoFolio)
				dfFechaDocumento = CDate(.Item("FechaDocumento"))

				txDocumentoFolio = CStr(.Item("Serie")) & CStr(.Item("Folio"))

				tpEstadoDocumento = CType(.Item("EstadoDocumento"), dcEstadoDocumento)

			End With

		End Using

		Select Case tpDocumento
			Case dcTipoFolio.Factura
				If dfFechaDocumento >= AppGlobals.Variables.FechaReforma2012 Then
					Using cf As New QueryRepository(AppGlobals.Connection)
						If Not cf.CheckStatus(IndiceMovimiento, False) Then
							MsgBox(AppGlobals.Variables.MostrarSistema("FechaAfectacionAvalias0", 20), MsgBoxStyle.Information, "Fenleza")
							Return False
						End If
					End Using
				Else
					Using cf As New BlobStore(AppGlobals.Connection)
						If Not cf.HasFlaggedRecord(IndiceMovimiento, False) Then
							MsgBox(AppGlobals.Variables.MostrarSistema("FechaAfectacionAvalias0", 20), MsgBoxStyle.Information, "Fenleza")
							Return False
						End If
					End Using

				End If
			Case dcTipoFolio.Nota
				Using cn As New DocumentStamper(AppGlobals.Connection)
					If Not cn.TryStamp(IndiceMovimiento, False, txDocumentoFolio, tpEstadoDocumento, Me) Then
						MsgBox(AppGlobals.Variables.MostrarSistema("FechaAfectacionAvalias0", 20) & vbCrLf & cn.MensajeError, MsgBoxStyle.Information, "Fenleza")
						Return False
					End If
				End Using
			Case dcTipoFolio.ComplementoPago
				Using cp As New EmisorComprobante(AppGlobals.Connection)
					If Not cp.EmitirComprobante(IndiceMovimiento, False, txDocumentoFolio, tpEstadoDocumento, Me, False, False) Then
						MsgBox(AppGlobals.Variables.MostrarSistema("FechaAfectacionAvalias0", 20) & vbCrLf & cp.MensajeError, MsgBoxStyle.Information, "Fenleza")
						Return False
					End If
				End Using


		End Select

		Return True

	End Function

	Private Sub ocxMonedaCliente_GeneralHabilitado(ByVal Habilitado As Boolean) Handles ocxMonedaCliente.GeneralHabilitado
		GeneralHabilitado(Habilitado)
	End Sub

	''' <summary>
	''' With complements active and a nonzero rate, every row whose currency differs from the base
	''' index takes the control's rate. Totals are recomputed only if some row changed.
	''' </summary>
	Private Sub ocxMonedaCliente_Modificado(ByVal sender As System.Object, ByVal Cargando As Boolean) Handles ocxMonedaCliente.Modificado

		If ocxMonedaCliente.TipoCambio = 0 Then Return
		If Not blComplementoPagoActivado Then Return

		Dim blModifico As Boolean = False
		Dim miPeso As Long = DocumentOperations.GetEntityIndex(Empresa)

		For Each dgvRow As DataGridViewRow In dgvPagos.Rows
			If Not CLng(dgvRow.Cells("Moneda").Tag) = miPeso Then
				If Not CDec(dgvRow.Cells("colTipoCambio").Value) = ocxMonedaCliente.TipoCambio Then
					dgvRow.Cells("colTipoCambio").Value = ocxMonedaCliente.TipoCambio
					blModifico = True
				End If
			End If
		Next

		If blModifico Then
			MostrarTotales()
			CalcularTotales()
		End If


	End Sub

	Private Sub dgvPagos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPagos.CellContentClick

	End Sub



End Class
