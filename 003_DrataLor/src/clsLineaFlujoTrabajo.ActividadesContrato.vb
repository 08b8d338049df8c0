' Records workflow activities for a step and turns a source document into a contract with an
' optional installment schedule. The four Generar methods follow one pattern: reset the step's
' activity fields, copy the current record index into IndiceRegistroAnterior and clear it, save
' the step, then conclude it. Three of them then add a tracking row to the
' flProcesoLineaFlujoTrabajo table under the index those calls leave in
' IndiceProcesoLineaFlujoTrabajo. CreateContractDocument reads the source record, reserves a
' contract code, opens a new workflow line and inserts the contract row. It then calls
' GenerateInstallmentSchedule, which may write a calendar, an event and one RecordExcessRentEvent
' per installment, and only on success links the source and earlier steps to the contract. All of
' them share intConexion, Empresa, IndiceCliente and this step's model-document index and type.
Partial Public Class clsLineaFlujoTrabajo
	Implements IDisposable

#Region "Declaraciones"
	''' <summary>
	''' The step's model document: the index that the process rows keep in their DocumentoModelo
	''' column beside TipoDocumentoModelo, and that the step loads as IndiceDocumentoModelo.
	''' </summary>
	Public ReadOnly Property DocumentoModelo As Long
		Get
			Return IndiceDocumentoModelo
		End Get
	End Property
#End Region

#Region "Actividades"
	''' <summary>
	''' Records a dispatch-type activity of the given kind, then logs it with a tracking row. It
	''' does nothing when no user is signed in. The step is saved with intFechaProgramacion as its
	''' date and 0 as the user argument.
	''' </summary>
	Public Sub GenerarActividadDespachado(ByVal mTipoActividad As Estructuras.acTipoActividad, ByVal intFechaProgramacion As Date)
		Dim IndiceUsuario As Long = SecurityProbe.CurrentUser.ID
		' An ID of 0 means no current user, so the method returns before any step field changes
		' and nothing is written.
		If IndiceUsuario = 0 Then Exit Sub
		Dim intRenglon As DataRow
		' These fields are set before SaveCurrentStep so that the step is saved as a fresh,
		' authorized activity with PasoProcesado 1.
		Me.IndiceActividad = 0
		Me.TipoActividad = mTipoActividad
		Me.Estado = Estructuras.flEstadoPaso.Autorizado
		Me.PasoProcesado = 1
		Me._activityPending = True
		' Order matters here: the current record index is copied before the next line clears it.
		' Swapping the two lines would store 0 as the previous record.
		Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
		Me.IndiceProcesoLineaFlujoTrabajo = 0
		Me.SaveCurrentStep(False, intFechaProgramacion, Estado, PasoProcesado, 0)
		Me.ConcluirPaso(True)

		' The Using block disposes the table even if a later assignment or the save throws.
		Using intTabla As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884959060), objEsquemas.Tabla.flProcesoLineaFlujoTrabajo, False, True)
			intRenglon = intTabla.NewRow
			intTabla.Rows.Add(intRenglon)
			' Defaults are filled only after the row is in the table, so they apply to the row
			' that Guardar will write.
			intConexion.ValoresPredeterminados(intTabla, intRenglon)
			' This is the step index as it stands after SaveCurrentStep and ConcluirPaso, which
			' links the tracking row to the record just saved.
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo) = Me.IndiceProcesoLineaFlujoTrabajo
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.TipoObjetoSeguimiento) = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
			' The log text joins the formatted model-document type, the DocumentoModelo index and
			' the agenda label. Mid keeps characters 1 to 500: a 620-character text keeps its
			' first 500, and a shorter text is kept whole.
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.Bitacora) = Mid(DataQueries.FormatLongMessage(Me.TipoDocumentoModelo) & DocumentoModelo & Me.EtiquetaAgenda, 1, 500)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.TipoObjeto) = CShort(-14)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.Estado) = Estructuras.flEstadoPaso.Autorizado
			' The current user ID is read again here, so IndiceObjeto and IndiceUsuario hold the
			' same value.
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceObjeto) = SecurityProbe.CurrentUser.ID
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.NombreObjeto) = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 14, String.Empty)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceUsuario) = IndiceUsuario
			intRenglon(ResourceStringDecoder.GetString(1884949393)) = SecurityProbe.CurrentUser.Nombre
			' The name is looked up from the IndiceUsuario value just written to the row, so the
			' two columns agree.
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.NombreUsuario) = DataQueries.GetTrimmedNameById(intConexion, CLng(intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceUsuario)))
			intConexion.Guardar(objEsquemas.Tabla.flProcesoLineaFlujoTrabajo, True)
			intRenglon = Nothing
		End Using
	End Sub
	''' <summary>
	''' Same flow as GenerarActividadDespachado, with the activity type fixed to CambioRepresentante
	''' and Mensaje added to the log text after a space. An empty Mensaje still leaves the trailing
	''' space before the 500-character cut.
	''' </summary>
	Public Sub GenerarActividadCambioRepresentante(ByVal intFechaProgramacion As Date, ByVal Mensaje As String)
		Dim intTabla As DataTable, intRenglon As DataRow
		Dim IndiceUsuario As Long = SecurityProbe.CurrentUser.ID
		If IndiceUsuario = 0 Then Exit Sub
		Me.IndiceActividad = 0
		Me.TipoActividad = Estructuras.acTipoActividad.CambioRepresentante
		Me.Estado = Estructuras.flEstadoPaso.Autorizado
		Me.PasoProcesado = 1
		Me._activityPending = True
		Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
		Me.IndiceProcesoLineaFlujoTrabajo = 0
		Me.SaveCurrentStep(False, intFechaProgramacion, Estado, PasoProcesado, 0)
		Me.ConcluirPaso(True)

		' The table is disposed in Finally. If Consultar itself throws, the Try is never entered
		' and there is nothing to dispose.
		intTabla = intConexion.Consultar(ResourceStringDecoder.GetString(1884959060), objEsquemas.Tabla.flProcesoLineaFlujoTrabajo, False, True)
		Try
			intRenglon = intTabla.NewRow
			intTabla.Rows.Add(intRenglon)
			intConexion.ValoresPredeterminados(intTabla, intRenglon)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo) = Me.IndiceProcesoLineaFlujoTrabajo
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.TipoObjetoSeguimiento) = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
			' Mensaje comes last in the text, so it is the first part lost when the combined text
			' exceeds 500 characters.
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.Bitacora) = Mid(DataQueries.FormatLongMessage(Me.TipoDocumentoModelo) & DocumentoModelo & Me.EtiquetaAgenda & " " & Mensaje, 1, 500)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.TipoObjeto) = CShort(-14)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.Estado) = Estructuras.flEstadoPaso.Autorizado
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceObjeto) = SecurityProbe.CurrentUser.ID
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.NombreObjeto) = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 14, String.Empty)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceUsuario) = IndiceUsuario
			intRenglon(ResourceStringDecoder.GetString(1884949393)) = SecurityProbe.CurrentUser.Nombre
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.NombreUsuario) = DataQueries.GetTrimmedNameById(intConexion, CLng(intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceUsuario)))
			intConexion.Guardar(objEsquemas.Tabla.flProcesoLineaFlujoTrabajo, True)
			intRenglon = Nothing
		Finally
			If Not intTabla Is Nothing Then intTabla.Dispose()
		End Try
	End Sub
	''' <summary>
	''' Saves a follow-up activity in the Revisado state, with no signed-in-user check and no
	''' tracking row. The saved date is the server time, mIndiceUsuario is passed as the user
	''' argument and the first argument is True. The result is the step's record index after saving.
	''' </summary>
	Public Function GenerarActividadSeguimiento(ByVal intFechaProgramacion As Date, ByVal mIndiceUsuario As Long) As Long
		' The server clock is read once, so the saved step carries the connection's server time
		' rather than the local machine clock.
		Dim HoraServidor As Date = intConexion.HoraServidor
		Me.IndiceActividad = 0
		Me.TipoActividad = Estructuras.acTipoActividad.Seguimiento
		Me.Estado = Estructuras.flEstadoPaso.Revisado
		Me.PasoProcesado = 1
		Me._activityPending = True
		Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
		Me.IndiceProcesoLineaFlujoTrabajo = 0
		Me.SaveCurrentStep(True, HoraServidor, Estado, PasoProcesado, mIndiceUsuario)
		Me.ConcluirPaso(True)
		' The index was set to 0 just before saving, so any nonzero value returned here was set by
		' SaveCurrentStep or ConcluirPaso.
		Return Me.IndiceProcesoLineaFlujoTrabajo
	End Function
	''' <summary>
	''' Saves a productivity-alert activity through GuardarPaso, with the current user as the actor
	''' and mIndiceUsuario as the target. It then adds a tracking row that states the measured time
	''' against the limit. The return value is the step index left by the save.
	''' </summary>
	Public Function GenerarActividadAlertaProductividad(ByVal intFechaProgramacion As Date, ByVal mIndiceUsuario As Long, ByVal Tiempo As Long, ByVal Limite As Long) As Long
		Dim intTabla As DataTable, intRenglon As DataRow
		Me.IndiceActividad = 0
		Me.TipoActividad = Estructuras.acTipoActividad.AlertaProductividad
		Me.Estado = Estructuras.flEstadoPaso.Revisado
		Me.PasoProcesado = 1
		Me._activityPending = True
		Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
		Me.IndiceProcesoLineaFlujoTrabajo = 0
		' GuardarPaso is used here instead of SaveCurrentStep, taking intFechaProgramacion, the
		' current user ID and mIndiceUsuario directly.
		Me.GuardarPaso(0, intFechaProgramacion, SecurityProbe.CurrentUser.ID, Estado, PasoProcesado, String.Empty, True, True, mIndiceUsuario, False, False, True)
		Me.ConcluirPaso(True)

		' The filter is built by concatenating the new step index, a fixed tracking type and
		' mIndiceUsuario as plain numbers. The resulting rows form the table that the new row
		' joins.
		intTabla = intConexion.Consultar(objEsquemas.Tabla.flProcesoLineaFlujoTrabajo & " WHERE IndiceProcesoLineaFlujoTrabajoPadre=" & Me.IndiceProcesoLineaFlujoTrabajo & " and TipoObjetoSeguimiento=" & 11 & " and IndiceObjeto=" & mIndiceUsuario, objEsquemas.Tabla.adUsuario.NombreCompleto, True, True)
		Try
			intRenglon = intTabla.NewRow
			intTabla.Rows.Add(intRenglon)
			intConexion.ValoresPredeterminados(intTabla, intRenglon)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo) = Me.IndiceProcesoLineaFlujoTrabajo
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.TipoObjetoSeguimiento) = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
			' Tiempo and Limite are both formatted as hours and minutes and joined by " mayor a ",
			' after a tab that follows the agenda label. The whole text is then cut to 500
			' characters like the other log entries.
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.Bitacora) = Mid(DataQueries.FormatLongMessage(Me.TipoDocumentoModelo) & DocumentoModelo & Me.EtiquetaAgenda & vbTab & AppUtilities.FormatDuration(Tiempo, Estructuras.grTipoTiempo.HorasMinutos) & " mayor a " & AppUtilities.FormatDuration(Limite, Estructuras.grTipoTiempo.HorasMinutos), 1, 500)
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.TipoObjeto) = CShort(-14)
			' Unlike the other tracking rows, this one is stored with SinEstado, and both
			' IndiceObjeto and IndiceUsuario point to mIndiceUsuario.
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.Estado) = Estructuras.flEstadoPaso.SinEstado
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceObjeto) = mIndiceUsuario
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.NombreObjeto) = SecurityProbe.CurrentUser.Nombre
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceUsuario) = mIndiceUsuario
			intRenglon(ResourceStringDecoder.GetString(1884949393)) = SecurityProbe.CurrentUser.Nombre
			intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.NombreUsuario) = DataQueries.GetTrimmedNameById(intConexion, CLng(intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceUsuario)))
			intConexion.Guardar(objEsquemas.Tabla.adUsuario.NombreCompleto, True)
			Dim mIndiceProcesoLineaFlujoTrabajo As Long = CLng(intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.Contador))
			Dim mIndiceUsuario_p As String = CStr(intRenglon(objEsquemas.flProcesoLineaFlujoTrabajo.IndiceUsuario))
			intRenglon = Nothing
		Finally
			If Not intTabla Is Nothing Then intTabla.Dispose()
		End Try

		Return Me.IndiceProcesoLineaFlujoTrabajo
	End Function
#End Region
	''' <summary>
	''' Creates a contract from the source record IndiceOrigen. It reads the term, reserves the next
	''' contract code, advances a new workflow line to the contract stage and inserts the contract
	''' row. It then builds the installment schedule. If the schedule fails, it disposes the new
	''' line and returns; the contract row and reserved code stay saved, and the source is left
	''' unchanged.
	''' </summary>
	Private Sub CreateContractDocument(ByVal IndiceOrigen As Long)
		Dim HoraServidor As Date = intConexion.HoraServidor
		Dim intTabla As DataTable, intRenglon As DataRow
		Dim IndiceReferencia As Long
		Dim IndiceAsociado As Long
		Dim FechaInicio As Date
		Dim FechaFin As Date
		Dim Codigo As Long
		Dim IndiceContrato As Long
		Dim LineaContrato As clsLineaFlujoTrabajo
		Dim LineaAnterior As clsLineaFlujoTrabajo

		intTabla = intConexion.Consultar(ResourceStringDecoder.GetString(1884971755) & IndiceOrigen, True)
		Try
			' The query must return at least one row; Rows(0) throws an exception on an empty
			' result.
			intRenglon = intTabla.Rows(0)
			Dim EstadoOrigen As Integer = CInt(intRenglon(ResourceStringDecoder.GetString(1884949261)))
			IndiceReferencia = CLng(intRenglon(ResourceStringDecoder.GetString(1884971584)))
			IndiceAsociado = CLng(intRenglon(ResourceStringDecoder.GetString(1884971594)))
			FechaInicio = HoraServidor
			' The end date adds the source row's month count to today's server date without the
			' time. A value of 12 gives the same day twelve months later. A start on day 31 that
			' lands in a 30-day month ends on day 30.
			FechaFin = DateAdd(DateInterval.Month, CDbl(intRenglon(ResourceStringDecoder.GetString(1884971604))), FechaInicio.Date)
			intRenglon = Nothing
		Finally
			If Not intTabla Is Nothing Then intTabla.Dispose()
		End Try

		Dim Reservado As Boolean = False
		Dim Prefijo As String = String.Empty
		Dim Sufijo As String = String.Empty
		Dim Digitos As Long
		Dim TipoFolio As Estructuras.dcTipoFolio
		Dim FolioInicial As Long
		' CodigoEntidad yields the entity's current code and the loop tries successive values
		' until GuardarCodigoEntidad accepts one. For example, 41 plus 1 gives 42; if 42 is
		' refused and 43 is accepted, the contract gets 43. The loop ends only when a save
		' succeeds.
		Codigo = intConexion.CodigoEntidad(Estructuras.dcTipoObjeto.Contrato, Empresa, Reservado, Prefijo, Sufijo, Digitos, TipoFolio, FolioInicial) + 1
		Do While Not intConexion.GuardarCodigoEntidad(Estructuras.dcTipoObjeto.Contrato, Empresa, String.Empty, Codigo)
			Codigo += 1
		Loop

		' The new line starts from this step's record index and shares its connection.
		' AvanzarDocumento then moves it to the given phase and stage for a contract object.
		LineaContrato = New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajo, intConexion)
		LineaContrato.AvanzarDocumento(FlujoTrabajo, CType(1, Estructuras.flFase), CType(3, Estructuras.flEtapa), Estructuras.dcTipoObjeto.Contrato)

		' The contract row takes the company, client, reserved code, current user, Pendiente state
		' and this step's model-document index and type. It also takes the start and end dates,
		' each stored as a full value, a date only and a short text, plus the reference and
		' associated indices read from the source.
		Using intContrato As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971614), ResourceStringDecoder.GetString(1884971524), True, True)
			intRenglon = intContrato.NewRow
			intContrato.Rows.Add(intRenglon)
			intConexion.ValoresPredeterminados(intContrato, intRenglon)
			intRenglon(ResourceStringDecoder.GetString(1884948637)) = Empresa
			intRenglon(ResourceStringDecoder.GetString(1884947148)) = IndiceCliente
			intRenglon(ResourceStringDecoder.GetString(1884950365)) = String.Empty
			intRenglon(ResourceStringDecoder.GetString(1884971546)) = Codigo
			intRenglon(ResourceStringDecoder.GetString(1884972004)) = SecurityProbe.CurrentUser.ID
			intRenglon(ResourceStringDecoder.GetString(1884949393)) = SecurityProbe.CurrentUser.Nombre
			intRenglon(ResourceStringDecoder.GetString(1884968834)) = 1
			intRenglon(ResourceStringDecoder.GetString(1884955010)) = Estructuras.dcEstadoDocumento.Pendiente
			intRenglon(ResourceStringDecoder.GetString(1884972014)) = IndiceDocumentoModelo
			intRenglon(ResourceStringDecoder.GetString(1884968888)) = TipoDocumentoModelo
			intRenglon(ResourceStringDecoder.GetString(1884952096)) = HoraServidor
			intRenglon(ResourceStringDecoder.GetString(1884949425)) = HoraServidor.Date
			intRenglon(ResourceStringDecoder.GetString(1884950311)) = AppUtilities.FormatShortDate(HoraServidor)
			intRenglon(ResourceStringDecoder.GetString(1884957648)) = FechaFin
			intRenglon(ResourceStringDecoder.GetString(1884957564)) = FechaFin.Date
			intRenglon(ResourceStringDecoder.GetString(1884957510)) = AppUtilities.FormatShortDate(FechaFin)
			intRenglon(ResourceStringDecoder.GetString(1884954771)) = IndiceReferencia
			intRenglon(ResourceStringDecoder.GetString(1884972024)) = IndiceAsociado
			intConexion.Guardar(ResourceStringDecoder.GetString(1884971524), True)
			' The key is read back from the row after Guardar, and the schedule and the saved step
			' both use that contract index.
			IndiceContrato = CLng(intRenglon(ResourceStringDecoder.GetString(1884948574)))
		End Using

		' Any failure in the schedule stops the method here, before the source update and step
		' linking below.
		If Not GenerateInstallmentSchedule(HoraServidor, FechaFin, IndiceOrigen, IndiceContrato, CStr(Codigo), IndiceAsociado) Then LineaContrato.Dispose() : Exit Sub

		' Only after a successful schedule is the source record updated, with a statement built
		' from decoded text, the byte 2 and IndiceOrigen.
		intConexion.Ejecutar(ResourceStringDecoder.GetString(1884962250) & CByte(2) & ResourceStringDecoder.GetString(1884950910) & IndiceOrigen & ResourceStringDecoder.GetString(1884949452), False)
		' Earlier processes are deactivated only when the new line recorded a previous record. The
		' line at the model-document start is loaded for this and disposed at once.
		If LineaContrato.IndiceRegistroAnterior > 0 Then
			LineaAnterior = New clsLineaFlujoTrabajo(LineaContrato.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, intConexion)
			LineaAnterior.DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
			LineaAnterior.Dispose()
			LineaAnterior = Nothing
		End If
		' The start link is cleared, and the client and contract are set on the new line before
		' GuardarPaso, so the saved step points at the new contract with its code as text.
		LineaContrato.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
		LineaContrato.IndiceCliente = IndiceCliente
		LineaContrato.IndiceDocumentoModelo = IndiceContrato
		LineaContrato.GuardarPaso(IndiceContrato, HoraServidor, SecurityProbe.CurrentUser.ID, Estructuras.flEstadoPaso.Revisado, 1, CStr(Codigo), True, True, 0, False, False, True)
		' A second statement ties the new line's IndiceLineaFlujoTrabajo to the contract before
		' the line is disposed.
		intConexion.Ejecutar(ResourceStringDecoder.GetString(1884971970) & LineaContrato.IndiceLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884950910) & IndiceContrato & ResourceStringDecoder.GetString(1884949452), False)
		LineaContrato.Dispose()
	End Sub
	''' <summary>
	''' Builds the payment calendar for a contract. It returns True without writing anything when
	''' the payment method's credit type is not 3. It also returns True after writing only the
	''' calendar when the method does not invoice per payment. Otherwise it writes one event and
	''' then installment records, and returns False as soon as one of them fails.
	''' </summary>
	Private Function GenerateInstallmentSchedule(ByVal FechaInicio As Date, ByVal FechaFin As Date, ByVal IndiceOrigen As Long, ByVal IndiceContrato As Long, ByVal CodigoContrato As String, ByVal IndiceAsociado As Long) As Boolean
		Dim IndiceUsuario As Long
		Dim intRenglon As DataRow
		Dim ImporteAnticipo As Decimal
		Dim ImporteInicial As Decimal
		Dim DatosCliente As Estructuras.celCliente
		Dim DatosEmpresa As Estructuras.celEmpresa
		Dim Fecha As Date
		Dim FormaPago As New ocxFormaPago
		Dim Impuestos As Collection
		Dim IndiceCalendario As Long
		Dim IndiceEvento As Long
		Dim MontoParcialidad As Decimal
		Dim ImporteTotal As Decimal = 0
		Dim ValorBase As Decimal = 0
		Dim ImportePresupuesto As Decimal = 0
		Dim TotalParcialidades As Integer

		Try
		FormaPago.Iniciar(intConexion, ServiceAccessors.Application.Info, Empresa, Estructuras.dcTipoObjeto.Cliente, Nothing)
		' When IndiceOrigen is 0 or less, the payment method, base value, total and user keep
		' their initial values.
		If IndiceOrigen > 0 Then
			Using intTabla As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971999) & IndiceOrigen, True)
				intRenglon = intTabla.Rows(0)
				FormaPago.IndiceFormaPago = CLng(intRenglon(ResourceStringDecoder.GetString(1884957638)))
				ValorBase = CDec(intRenglon(ResourceStringDecoder.GetString(1884949425)))
				ImporteTotal = CDec(intRenglon(ResourceStringDecoder.GetString(1884949403)))
				IndiceUsuario = CLng(intRenglon(ResourceStringDecoder.GetString(1884955064)))
				intRenglon = Nothing
			End Using
		End If

		' Only credit type 3 goes on to write records.
		If FormaPago.TipoCredito <> 3 Then Return True

		' The calendar row links the company, client, contract and associated index with the start
		' and end dates. Its saved key then becomes IndiceCalendario, which the event row and
		' every installment record use.
		Using intTabla As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971925), ResourceStringDecoder.GetString(1884971899), True, True)
			intRenglon = intTabla.NewRow
			intTabla.Rows.Add(intRenglon)
			intConexion.ValoresPredeterminados(intTabla, intRenglon)
			intRenglon(ResourceStringDecoder.GetString(1884948637)) = Empresa
			intRenglon(ResourceStringDecoder.GetString(1884947148)) = IndiceCliente
			intRenglon(ResourceStringDecoder.GetString(1884957578)) = IndiceContrato
			intRenglon(ResourceStringDecoder.GetString(1884957588)) = IndiceAsociado
			intRenglon(ResourceStringDecoder.GetString(1884950365)) = FechaInicio
			intRenglon(ResourceStringDecoder.GetString(1884948660)) = FechaInicio.Date
			intRenglon(ResourceStringDecoder.GetString(1884948593)) = AppUtilities.FormatShortDate(FechaInicio)
			intRenglon(ResourceStringDecoder.GetString(1884952821)) = FechaFin
			intRenglon(ResourceStringDecoder.GetString(1884952096)) = FechaFin.Date
			intRenglon(ResourceStringDecoder.GetString(1884949425)) = AppUtilities.FormatShortDate(FechaFin)
			intRenglon(ResourceStringDecoder.GetString(1884949393)) = CodigoContrato
			intRenglon(ResourceStringDecoder.GetString(1884972686)) = 1
			intConexion.Guardar(ResourceStringDecoder.GetString(1884971899), True)
			IndiceCalendario = CLng(intRenglon(ResourceStringDecoder.GetString(1884948574)))
		End Using

		' At this point a calendar row exists even if no event is written.
		If Not FormaPago.FacturaPorPago Then Return True

		ImporteInicial = 0
		' ImporteInicial comes from the first row matching the first filter, or stays 0. The
		' second filter must match at least one row, because Renglones(0) throws an exception
		' otherwise.
		Using intTabla As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971858) & IndiceOrigen, True)
			Dim Renglones() As DataRow = intTabla.Select(ResourceStringDecoder.GetString(1884971807))
			If Renglones.Length > 0 Then
				ImporteInicial = CDec(Renglones(0)(ResourceStringDecoder.GetString(1884949403)))
			End If
			Renglones = intTabla.Select(ResourceStringDecoder.GetString(1884971245))
			Dim RenglonOrigen As DataRow = Renglones(0)
			Dim TipoOrigen As Estructuras.dcTipoObjeto = CType(RenglonOrigen(ResourceStringDecoder.GetString(1884948660)), Estructuras.dcTipoObjeto)
			' The budget amount is read from a document or a template lookup, depending on the
			' origin type. It stays 0 for other origin types or when the lookup returns no rows.
			If TipoOrigen = Estructuras.dcTipoObjeto.PresupuestoDocumento Then
				Using intPresupuesto As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971259) & CLng(RenglonOrigen(ResourceStringDecoder.GetString(1884947148))), True)
					If intPresupuesto.Rows.Count > 0 Then
						Dim RenglonPresupuesto As DataRow = intPresupuesto.Rows(0)
						ImportePresupuesto = CDec(RenglonPresupuesto(ResourceStringDecoder.GetString(1884957564)))
						RenglonPresupuesto = Nothing
					End If
				End Using
			ElseIf TipoOrigen = Estructuras.dcTipoObjeto.PresupuestoPlantilla Then
				Using intPresupuesto As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971170) & CLng(RenglonOrigen(ResourceStringDecoder.GetString(1884947148))) & ResourceStringDecoder.GetString(1884971105) & 37 & ResourceStringDecoder.GetString(1884951757) & Empresa, True)
					If intPresupuesto.Rows.Count > 0 Then
						Dim RenglonPresupuesto As DataRow = intPresupuesto.Rows(0)
						ImportePresupuesto = CDec(RenglonPresupuesto(ResourceStringDecoder.GetString(1884957564)))
						RenglonPresupuesto = Nothing
					End If
				End Using
			End If
			RenglonOrigen = Nothing
		End Using

		Impuestos = New Collection
		DatosCliente = Nothing
		DatosEmpresa = Nothing
		' Customer and company data are loaded first because CargarImpuestos needs both RFC values
		' to fill Impuestos.
		DataQueries.LoadCustomerInfo(intConexion, DatosCliente, IndiceCliente, False, Empresa, 0)
		DataQueries.LoadCompanyAddress(intConexion, DatosEmpresa, 0)
		intConexion.CargarImpuestos(Impuestos, Empresa, Estructuras.imImpuestos.Impuesto, IndiceCliente, Estructuras.dcTipoObjeto.Cliente, DatosCliente.RFC, DatosEmpresa.RFC, True)
		TotalParcialidades = FormaPago.TotalParcialidades
		ImporteAnticipo = FormaPago.ValorAnticipo(ImporteTotal)
		' The installment amount is derived from the total and the budget net of the loaded taxes.
		' The advance payment comes from the total alone.
		MontoParcialidad = FormaPago.ValorParcialidad(ImporteTotal, ComputeNetAmount(ImportePresupuesto, Impuestos))

		Using intTabla As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971123), ResourceStringDecoder.GetString(1884971097), True, True)
			intRenglon = intTabla.NewRow
			intTabla.Rows.Add(intRenglon)
			intConexion.ValoresPredeterminados(intTabla, intRenglon)
			intRenglon(ResourceStringDecoder.GetString(1884948637)) = IndiceCalendario
			intRenglon(ResourceStringDecoder.GetString(1884949251)) = Estructuras.srTipoEvento.RentaMensualExcedente
			intRenglon(ResourceStringDecoder.GetString(1884948583)) = Estructuras.grTipoPeriodo.Mensual
			intRenglon(ResourceStringDecoder.GetString(1884949261)) = 1
			' The stored value is the installment as a fraction of the base value, rounded to 6
			' decimals. For example, 1500 over 1000 gives 1.5, and 1000 over 3000 gives 0.333333.
			intRenglon(ResourceStringDecoder.GetString(1884950365)) = Decimal.Round(MontoParcialidad / ValorBase, 6)
			intRenglon(ResourceStringDecoder.GetString(1884948660)) = 1
			' The event repeats on the start date's day of the month.
			intRenglon(ResourceStringDecoder.GetString(1884949425)) = FechaInicio.Day
			intRenglon(ResourceStringDecoder.GetString(1884950311)) = 1
			intRenglon(ResourceStringDecoder.GetString(1884949403)) = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884971053), ResourceStringDecoder.GetString(1884971053), 3, String.Empty)
			intRenglon(ResourceStringDecoder.GetString(1884971070)) = IndiceUsuario
			intRenglon(ResourceStringDecoder.GetString(1884957638)) = FormaPago.IndiceFormaPago
			intRenglon(ResourceStringDecoder.GetString(1884957648)) = CByte(IIf(FormaPago.PagoAnticipado, 1, 0))
			intRenglon(ResourceStringDecoder.GetString(1884955010)) = 1
			intRenglon(ResourceStringDecoder.GetString(1884957530)) = FormaPago.TotalParcialidades
			intRenglon(ResourceStringDecoder.GetString(1884971016)) = IndiceUsuario
			intRenglon(ResourceStringDecoder.GetString(1884967468)) = ResourceStringDecoder.GetString(1884971026)
			intRenglon(ResourceStringDecoder.GetString(1884972686)) = 1
			intConexion.Guardar(ResourceStringDecoder.GetString(1884971097), True)
			IndiceEvento = CLng(intRenglon(ResourceStringDecoder.GetString(1884948574)))
		End Using

		' Fecha starts as the start date with its time of day removed.
		Fecha = FechaInicio
		Fecha = New Date(Fecha.Year, Fecha.Month, FechaInicio.Day)
		Do While Fecha.Date < FechaInicio.Date
			If FormaPago.TipoPeriodo = Estructuras.grTipoPeriodo.Diario Then
				Fecha = DateAdd(DateInterval.Day, FormaPago.ValorPeriodo, Fecha)
			End If
			If FormaPago.TipoPeriodo = Estructuras.grTipoPeriodo.Semanal Then
				Fecha = DateAdd(DateInterval.WeekOfYear, 1, Fecha)
			End If
			If FormaPago.TipoPeriodo = Estructuras.grTipoPeriodo.Quincenal Then
				Fecha = DateAdd(DateInterval.Month, 1, Fecha)
				Fecha = DateAdd(DateInterval.Day, (FormaPago.ValorPeriodo Mod 2) * 15, Fecha)
			End If
			If FormaPago.TipoPeriodo = Estructuras.grTipoPeriodo.Mensual Then
				Fecha = DateAdd(DateInterval.Month, FormaPago.ValorPeriodo, Fecha)
			End If
		Loop

		' The loop runs TotalParcialidades + 1 times. With advance payment, each event is recorded
		' on the current date before it moves; otherwise, on the date after it moves. The two
		' flags are True except on the last pass and on the first pass respectively. With 3
		' installments, pass 1 gets True and False, passes 2 and 3 get True and True, and pass 4
		' gets False and True.
		For Parcialidad As Integer = 1 To TotalParcialidades + 1
			If FormaPago.PagoAnticipado AndAlso Not RecordExcessRentEvent(Fecha, IndiceContrato, IndiceEvento, IndiceCalendario, Parcialidad, Parcialidad < TotalParcialidades + 1, Parcialidad > 1) Then
				' Events recorded on earlier passes stay stored when a later one fails.
				Return False
			End If
			' The date moves by ValorPeriodo days or months for daily and monthly periods, and by
			' one week for weekly ones. Any other period type leaves Fecha unchanged, so every
			' event gets the same date.
			Select Case FormaPago.TipoPeriodo
				Case Estructuras.grTipoPeriodo.Diario
					Fecha = DateAdd(DateInterval.Day, FormaPago.ValorPeriodo, Fecha)
				Case Estructuras.grTipoPeriodo.Semanal
					Fecha = DateAdd(DateInterval.WeekOfYear, 1, Fecha)
				Case Estructuras.grTipoPeriodo.Quincenal
					Fecha = DateAdd(DateInterval.Month, 0.5, Fecha)
					Fecha = DateAdd(DateInterval.Day, 15, Fecha)
				Case Estructuras.grTipoPeriodo.Mensual
					Fecha = DateAdd(DateInterval.Month, FormaPago.ValorPeriodo, Fecha)
			End Select
			If Not FormaPago.PagoAnticipado AndAlso Not RecordExcessRentEvent(Fecha, IndiceContrato, IndiceEvento, IndiceCalendario, Parcialidad, Parcialidad < TotalParcialidades + 1, Parcialidad > 1) Then
				Return False
			End If
		Next
		' Reached only when every event was recorded. FormaPago is disposed in Finally on every
		' path.
		Return True
		Finally
			FormaPago.Dispose()
		End Try
	End Function
End Class
