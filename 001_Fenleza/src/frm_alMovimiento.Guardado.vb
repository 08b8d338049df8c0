' Saves this form's warehouse movement and handles the form's cancel, title, button, teardown and
' totals chores. SaveDocument first secures a series and folio for a new document. It then writes
' the MOVIMIENTOS header, each capture line to DMOVIMIENTOS and any serial, lot or customs entries
' to DMOVIMIENTOSSERIE, and finally moves stock with AgregarExistencia and QuitarExistencia
' according to _objectType. Indice, Nuevo, HasLocations and DocumentTotal are shared form state.
' The header save sets Indice, which new detail rows and series rows then reference, so the header
' must be saved first.
Imports System.Data.Common
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura
Imports objCaptura.Captura
Imports objContenidos


Partial Public Class frm_alMovimiento
    Inherits frmDatos


    ''' <summary>
    ''' Saves the tab whose number is given, and only tab 1 has a save path. Any other number that
    ''' is marked as modifying falls through, writes nothing and returns True. The only False result
    ''' comes from the user cancelling the folio prompt of a new document, and that happens before
    ''' anything is written.
    ''' </summary>
    Private Function SaveDocument(ByVal documento As Long) As Boolean
        ' A tab that is not in editing mode has nothing pending, so it counts as saved.
        If Not ObtenerFichas().BotonModificando(documento) Then Return True

        Dim bl As capLinea
        Dim partida As celPartida
        Dim m_Data As DataRow
        Dim registroSeries As DataRow

        Select Case documento
            Case 1  'Guardar ---------------------------------------------------------------------------------
                ' Server time is read once, so the header dates and the stock movements below
                ' share one timestamp taken from the server rather than the local clock.
                Dim HoraServidor As DateTime = AppGlobals.Connection.HoraServidor

                'Obtiene el Folio de la Captura
                Do While Nuevo
                    ' A new document needs a confirmed series and folio; cancelling this prompt
                    ' aborts the whole save.
                    If Not GetDocumentFolioInput().MostrarFolioAutomatico(True, String.Empty, String.Empty) Then Return False

                    ' Registers the chosen series and folio for this entity and company; success
                    ' ends the loop, failure repeats the prompt.
                    If AppGlobals.Connection.GuardarCodigoEntidad(_objectType, Empresa, GetDocumentFolioInput().Serie, GetDocumentFolioInput().Folio) Then
                        Exit Do
                    Else
                        ' When registration fails, the entity's stored series-folio is set to the
                        ' cleaned value and that series-folio is removed from FOLIOSREGISTRADOS
                        ' before the loop prompts again.
                        AppGlobals.Connection.Ejecutar("UPDATE CODIGOSFOLIO SET SERIEFOLIO='" & vacp.LimpiarSerieFolio(GetDocumentFolioInput().SerieFolio, True) & "' WHERE ENTIDAD=" & CInt(_objectType), False)
                        AppGlobals.Connection.Ejecutar("DELETE FROM FOLIOSREGISTRADOS WHERE SERIEFOLIO='" & vacp.LimpiarSerieFolio(GetDocumentFolioInput().SerieFolio, True) & "'", False)
                    End If
                Loop

                '----------------------------------------Inserta la Captura ----------------------------------------------
                Using mTable As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM MOVIMIENTOS WHERE INDICE=" & Indice, "MOVIMIENTOS", True, True)
                    m_Data = Nothing
                    ' A new document gets a fresh row with database defaults; an existing one
                    ' reuses the single row that the INDICE query returns.
                    If Nuevo Then
                        m_Data = mTable.NewRow

                        mTable.Rows.Add(m_Data)

                        'Campos del Encabezado Predeterminados
                        AppGlobals.Connection.ValoresPredeterminados(mTable, m_Data)

                        'Campos Predeterminados del Encabezado
                        m_Data("CODIGOEMPRESA") = Empresa
                        ' The concept decides the linked party: 1 takes the first client input and
                        ' marks it as a client, 2 takes the second input and marks it as a
                        ' supplier, and any other value leaves IDCLIENTE and CLIQPRO at their
                        ' defaults.
                        Select Case GetDocumentConceptInput().RelacionarCliente

                            Case 1
                                m_Data("IDCLIENTE") = GetFirstClientCodeInput().IndiceCliente
                                m_Data("CLIQPRO") = dcTipoObjeto.Cliente

                            Case 2
                                m_Data("IDCLIENTE") = GetSecondClientCodeInput().IndiceCliente
                                m_Data("CLIQPRO") = dcTipoObjeto.Proveedor

                        End Select

                        m_Data("TIPO") = _objectType

                        m_Data("FOLIO_DOCTO") = GetDocumentFolioInput().Serie        'Serie del Folio
                        m_Data("CONSECUTIVO") = GetDocumentFolioInput().Folio        'Folio
                        ' FECHA keeps the full server time, while FECHAHORA, FECHAVENCIMIENTO and
                        ' FECHAENTREGA keep only its date part.
                        m_Data("FECHA") = HoraServidor              'Indica la hora, minutos y segundos de la Captura
                        m_Data("FECHAHORA") = HoraServidor.Date
                        m_Data("FECHAREGISTRO") = AppGlobals.FormatDateText(HoraServidor)

                        ' The header is stored in the display's first currency with an exchange
                        ' rate of 1.
                        m_Data("MONEDA") = GetCurrencyDisplay().IndiceMoneda(0)
                        m_Data("TIPOCAMBIO") = 1
                        m_Data("ESTADO") = dcEstadoDocumento.Procesado
                        m_Data("CONCEPTO") = GetDocumentConceptInput().IndiceConceptoDocumento
                        m_Data("FECHAVENCIMIENTO") = HoraServidor.Date
                        m_Data("FECHAENTREGA") = HoraServidor.Date
                        m_Data("FECHAULTIMAMODIF") = HoraServidor           'Fecha y Hora en que se Modifica por Ultima Ocasion al Documento
                        m_Data("INDICEPERSONAL") = GetPersonalInput().IndicePersonal   'Indice en el Catalogo Personal del Personal que hizo la Ultima Modificacion
                        m_Data("IDFOLIO") = GetDocumentFolioInput().IndiceFolio
                        m_Data("IDSERIE") = LicenseManager.CurrentUser.ID
                        m_Data("NOMBRESERIE") = LicenseManager.CurrentUser.Nombre
                        m_Data("ESTADOSURTIDO") = dcEstadoSurtido.Pendiente

                    Else
                        m_Data = mTable.Rows(0)
                    End If

                    ' Both totals take DocumentTotal rounded to 6 decimals, e.g. 1234.5678901
                    ' becomes 1234.567890. For both transfer types they are rewritten at the end,
                    ' after the lines are costed.
                    m_Data("IMPORTETOTAL") = Decimal.Round(DocumentTotal, 6)
                    m_Data("SUBTOTAL") = Decimal.Round(DocumentTotal, 6)

                    '-------------------------------------------------------------------------------------------------
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, mTable, "OBSERVACIONESMOVIMIENTOS", False)

                    ' The header is saved before INDICE is read back. New detail rows and series
                    ' rows reference that key, so this save must come before any detail work.
                    AppGlobals.Connection.Guardar("MOVIMIENTOS", True)

                    Indice = CLng(m_Data("INDICE"))

                    ' Header observations are stored by entity type and document key, taken from
                    ' the form's text field.
                    AppGlobals.Connection.GuardarObservaciones(_objectType, Indice, GetCampoTexto().Text)

                    m_Data = Nothing
                End Using

                ' ConDetalle is set for each line as it is processed. HasLocations is reset so it
                ' reflects only lines added in this save.
                Dim ConDetalle As Boolean = False
                HasLocations = False

                ' Loads the document's existing detail rows, so each capture line either updates
                ' its row or gets a new one.
                Using mtExistencia As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM DMOVIMIENTOS WHERE IDMOVIMIENTO=" & Indice, "DMOVIMIENTOS", True, True)

                    For Each bl In GetCaptureInput().Lineas

                        ' A line whose ID matches no row's IDPARTIDA is treated as new.
                        Dim adata() As DataRow = mtExistencia.Select("IDPARTIDA=" & CLng(bl.ID))

                        partida = bl.Objeto

                        If adata.Length = 0 Then
                            'Guarda el Detalle del Documento
                            m_Data = mtExistencia.NewRow
                            mtExistencia.Rows.Add(m_Data)

                            AppGlobals.Connection.ValoresPredeterminados(mtExistencia, m_Data)

                            m_Data("IDMOVIMIENTO") = Indice
                            m_Data("IDPRODUCTO") = partida.IndiceProducto
                            m_Data("IDGRUPOCOMPATIBLE") = partida.IndiceGrupoCompatible
                            m_Data("IDPRODUCTO_FACTORUNIDAD") = partida.IndiceProducto_FactorUnidad
                            m_Data("IDTIPOUNIDAD") = partida.IndiceTipoUnidad
                            m_Data("IDFACTORUNIDAD") = partida.IndiceFactorUnidad
                            m_Data("TIPOPRODUCTO") = partida.TipoProducto
                            m_Data("ORDEN") = 1
                            m_Data("UNIDADES") = bl.Valor("UNIDADES")
                            m_Data("COSTOTOTAL") = bl.Valor("COSTOTOTAL")

                            m_Data("IDMONEDA") = GetCurrencyDisplay().IndiceMoneda(0)
                            m_Data("TIPOCAMBIO") = 1

                            m_Data("IDALMACEN") = partida.IndiceAlmacen
                            m_Data("SERIEDOC") = partida.ManejaNumeroSerie
                            m_Data("LOTEDOC") = partida.ManejaLote
                            m_Data("PEDIMENTO") = partida.ManejaPedimento
                            m_Data("UBICACION") = partida.ManejaUbicacion

                            m_Data("ESTADOSURTIDO") = 1
                            'Operando como Movimiento de Salida
                            Select Case _objectType
                                'Transferencias
                                Case dcTipoObjeto.AlmacenUbicacionTransferencia
                                    ' Transfers keep the line's MOVIMIENTOSALDO on the row, and
                                    ' location-to-location transfers also keep the origin
                                    ' movement.
                                    m_Data("IDMOVIMIENTOSALDO") = bl.Adicional("MOVIMIENTOSALDO")
                                'Transferencias entre Ubicaciones
                                Case dcTipoObjeto.AlmacenUbicacionOrigenDestinoTransferencia
                                    m_Data("IDMOVIMIENTOSALDO") = bl.Adicional("MOVIMIENTOSALDO")
                                    m_Data("IDMOVIMIENTOORIGEN") = bl.Adicional("IDMOVIMIENTOORIGEN")
                            End Select

                            ' ConDetalle is True only while a newly added line is processed.
                            ConDetalle = True

                            ' HasLocations turns True as soon as one new line is managed by
                            ' location.
                            If partida.ManejaUbicacion = 1 Then HasLocations = True

                        Else
                            ' An existing row is only updated: with ConDetalle False, no series
                            ' rows and no stock changes are written for it below.
                            m_Data = adata(0)
                            ConDetalle = False

                        End If

                        ' These fields are refreshed on new and existing rows alike, so quantity,
                        ' independent tax, exchange rate (rounded to 6 decimals) and state edits
                        ' are kept on each save.
                        m_Data("CANTIDADUNIDADES") = partida.CantidadUnidades
                        m_Data("IMPORTEIMPUESTOINDEPENDIENTE") = partida.ImpuestoIndependiente
                        m_Data("TIPOCAMBIO") = Decimal.Round(CDec(bl.Valor("TIPOCAMBIO")), 6)

                        ' Receptions and location-to-location transfers take their costs straight
                        ' from the line. Plain transfers get theirs from QuitarExistencia further
                        ' down.
                        Select Case _objectType
                            'Recepciones
                            Case dcTipoObjeto.AlmacenUbicacion
                                m_Data("COSTOUNITARIO") = bl.Valor("COSTO")
                                m_Data("COSTOUNITARIOORIGINAL") = bl.Valor("COSTO")
                                m_Data("COSTOTOTAL") = bl.Valor("SUBTOTAL")
                                m_Data("COSTOTOTALORIGINAL") = bl.Valor("SUBTOTAL")

                            Case dcTipoObjeto.AlmacenUbicacionOrigenDestinoTransferencia
                                m_Data("COSTOUNITARIO") = bl.Valor("COSTO")
                                m_Data("COSTOUNITARIOORIGINAL") = bl.Valor("COSTO")
                                m_Data("COSTOTOTAL") = bl.Valor("SUBTOTAL")
                                m_Data("COSTOTOTALORIGINAL") = bl.Valor("SUBTOTAL")


                        End Select

                        m_Data("ESTADO") = bl.Valor("ESTADO")

                        '-------------------------------------------------------------------------------------------------
                        AppGlobals.Connection.Guardar("DMOVIMIENTOS", False)

                        ' The saved row's INDICE is written back to the line. From here bl.ID is
                        ' the detail key used by the observations, the series rows and the stock
                        ' calls.
                        bl.ID = CLng(m_Data("INDICE"))

                        ' Line observations are stored under the detail entity type, keyed by that
                        ' row key.
                        AppGlobals.Connection.GuardarObservaciones(dcTipoObjeto.AlmacenUbicacionDetalle, bl.ID, CStr(bl.Valor("OBSERVACIONES")))

                        ' Series rows and stock movements are written only for rows created in
                        ' this pass.
                        If ConDetalle Then

                            'Actualiza las Existencias en NumerosSerie
                            If partida.ManejaNumeroSerie = 1 Or partida.ManejaLote = 1 Or partida.ManejaPedimento = 1 Then
                                ' The query on IDDMOVIMIENTO = -1 serves as the DMOVIMIENTOSSERIE
                                ' table that new series rows are appended to.
                                Using mtSeries As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM DMOVIMIENTOSSERIE WHERE IDDMOVIMIENTO =-1", "DMOVIMIENTOSSERIE", True, True)
                                    ' One row per entry, linked to the header through Indice and
                                    ' to the detail row through bl.ID.
                                    For Each lote As celSerieLotePedimento In partida.ColeccionSerieLotePedimento
                                        registroSeries = mtSeries.NewRow
                                        mtSeries.Rows.Add(registroSeries)

                                        AppGlobals.Connection.ValoresPredeterminados(mtSeries, registroSeries)

                                        registroSeries("IDMOVIMIENTO") = Indice
                                        registroSeries("IDDMOVIMIENTO") = bl.ID
                                        registroSeries("SERIELOTE") = lote.NumeroSerie
                                        registroSeries("LOTE") = lote.NumeroLote
                                        ' The columns named through StringTable receive the full
                                        ' date-time, while CADUCIDAD, FABRICACION and
                                        ' FECHAPEDIMENTO keep only the date part.
                                        registroSeries(StringTable.GetString(-943715989)) = lote.FechaCaducidad
                                        registroSeries("CADUCIDAD") = lote.FechaCaducidad.Date
                                        registroSeries(StringTable.GetString(-943714849)) = lote.FechaFabricacion
                                        registroSeries("FABRICACION") = lote.FechaFabricacion.Date
                                        registroSeries("PEDIMENTO") = lote.NumeroPedimento
                                        registroSeries("ADUANA") = lote.Aduana
                                        registroSeries(StringTable.GetString(-943714819)) = lote.FechaPedimento
                                        registroSeries("FECHAPEDIMENTO") = lote.FechaPedimento.Date
                                        registroSeries("TIPOCAMBIO") = lote.TipoCambio
                                        registroSeries("MODULO") = lote.NumeroAduana
                                        registroSeries("CANTIDAD") = lote.Cantidad
                                        registroSeries("IDMOVIMIENTOENTRADA") = lote.IndiceMovimientoEntrada
                                        registroSeries("IDENTIFICADOR") = lote.NumeroIdentificador.Identificador
                                        registroSeries("IDUBICACION") = lote.NumeroIdentificador.IndiceUbicacion

                                        ' Each row is saved at once so its generated INDICE can be
                                        ' stored back on the entry; a single save with True
                                        ' follows the loop.
                                        AppGlobals.Connection.Guardar("DMOVIMIENTOSSERIE", False)
                                        lote.Indice = CLng(registroSeries("INDICE"))
                                    Next
                                    AppGlobals.Connection.Guardar("DMOVIMIENTOSSERIE", True)
                                End Using
                            End If

                            ' Both values are read from the saved row before any cost change
                            ' below. For example, COSTOUNITARIO 12.5 and UNIDADES 4 give m_Importe
                            ' 50, and IMPORTETOTAL 50 over 4 units gives m_Costo 12.5.
                            Dim m_Importe As Decimal = CDec(m_Data("COSTOUNITARIO")) * CDec(m_Data("UNIDADES"))
                            Dim m_Costo As Decimal = CDec(m_Data("IMPORTETOTAL")) / CDec(m_Data("UNIDADES"))


                            ' An empty collection handed to the stock calls as their originals
                            ' collection for lots.
                            Dim coleccionLoteOriginales As Collection = New Collection
                            Select Case _objectType
                                'Recepciones
                                Case dcTipoObjeto.AlmacenUbicacion
                                    ' Receptions add stock to the line's warehouse, using the unit
                                    ' cost and amount computed above.
                                    AppGlobals.Connection.AgregarExistencia(Indice, GetDocumentConceptInput().IndiceConceptoDocumento, partida.IndiceProducto, partida.IndiceAlmacen, m_Costo, m_Importe, bl.ID, HoraServidor, _objectType, partida.ColeccionSerieLotePedimento, partida.ManejaUbicacion, coleccionLoteOriginales, Empresa, False, False, False)

                                'Transferencias
                                Case dcTipoObjeto.AlmacenUbicacionTransferencia
                                    ' Plain transfers remove stock from the line's warehouse,
                                    ' passing the costing method, the current cost and the
                                    ' company's negative-stock setting. The returned value becomes
                                    ' the line's unit cost.
                                    Dim ImporteQuitado As Decimal = AppGlobals.Connection.QuitarExistencia(Indice, GetDocumentConceptInput().IndiceConceptoDocumento, partida.IndiceProducto, partida.IndiceAlmacen, m_Importe, bl.ID, partida.MetodoCosteo, partida.CostoActual, _datosEmpresa.ManejoExistenciaNegativa, HoraServidor, _objectType, partida.ColeccionSerieLotePedimento, coleccionLoteOriginales, Nothing, Empresa, False, False, bl.Adicional("MOVIMIENTOSALDO"), False, 0, False, 0, False)

                                    m_Data("COSTOUNITARIO") = Decimal.Round(ImporteQuitado, 6)
                                    m_Data("COSTOUNITARIOORIGINAL") = Decimal.Round(ImporteQuitado, 6)
                                    ' The total is the removed cost times the line's exchange
                                    ' rate, rounded to 6 decimals, e.g. 10.1234567 × 2 =
                                    ' 20.2469134, stored as 20.246913.
                                    m_Data("COSTOTOTAL") = Decimal.Round(ImporteQuitado * CDec(bl.Valor("TIPOCAMBIO")), 6)
                                    m_Data("COSTOTOTALORIGINAL") = Decimal.Round(ImporteQuitado * CDec(bl.Valor("TIPOCAMBIO")), 6)

                                    ' The capture line also gets the new cost and is recalculated,
                                    ' so it matches what was stored.
                                    bl.Valor("COSTO") = ImporteQuitado

                                    CalcularLinea(bl.Index)

                                    'Transferencias entre Ubicaciones
                                Case dcTipoObjeto.AlmacenUbicacionOrigenDestinoTransferencia

                                    ' Location-to-location transfers first take the stock out of
                                    ' the line's warehouse and then add it at
                                    ' UBICACIONORIGENDESTINO.
                                    AppGlobals.Connection.QuitarExistencia(Indice, GetDocumentConceptInput().IndiceConceptoDocumento, partida.IndiceProducto, partida.IndiceAlmacen, m_Importe, bl.ID, partida.MetodoCosteo, partida.CostoActual, _datosEmpresa.ManejoExistenciaNegativa, HoraServidor, _objectType, partida.ColeccionSerieLotePedimento, coleccionLoteOriginales, Nothing, Empresa, False, False, bl.Adicional("MOVIMIENTOSALDO"), False, 0, False, 0, False)
                                    ' Cleared between the two calls, so the addition starts from
                                    ' an empty collection rather than whatever the removal left in
                                    ' it.
                                    coleccionLoteOriginales.Clear()

                                    AppGlobals.Connection.AgregarExistencia(Indice, GetDocumentConceptInput().IndiceConceptoDocumento, partida.IndiceProducto, bl.Adicional("UBICACIONORIGENDESTINO"), m_Costo, m_Importe, bl.ID, HoraServidor, _objectType, partida.ColeccionSerieLotePedimento, partida.ManejaUbicacion, coleccionLoteOriginales, Empresa, False, False, False)

                            End Select

                        End If

                        ' Saved again because the transfer branch may have changed the row's costs
                        ' after the earlier save.
                        AppGlobals.Connection.Guardar("DMOVIMIENTOS", False)

                        m_Data = Nothing
                    Next

                    AppGlobals.Connection.Guardar("DMOVIMIENTOS", True)

                    '-------------------------------------------------------------------------------------------------
                    AppGlobals.Connection.ProcesarEliminados(GetCaptureInput(), mtExistencia, "DMOVIMIENTOS", "INDICE")

                    Select Case _objectType
                        Case dcTipoObjeto.AlmacenUbicacionTransferencia, dcTipoObjeto.AlmacenUbicacionOrigenDestinoTransferencia
                            ' For transfers, the header totals are rewritten from the summed line
                            ' costs, because QuitarExistencia may have changed them. CARGOS
                            ' becomes 0, and ABONOS, IMPORTETOTAL and SUBTOTAL all take
                            ' DocumentTotal.
                            SumLineCosts()
                            AppGlobals.Connection.Ejecutar("UPDATE MOVIMIENTOS SET CARGOS=0, ABONOS=" & DocumentTotal & ", IMPORTETOTAL=" & DocumentTotal & ", SUBTOTAL=" & DocumentTotal & " WHERE INDICE=" & Indice, False)

                    End Select
                End Using
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Discards edits on tab 1 by marking it unloaded and reloading it, then hides the save button
    ''' in any case.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            LoadDocument(1)
        End If

        MostrarGuardar(False)
    End Sub

    Protected Overrides Sub TituloVentana()
        ' The title names the party when either client input has an index above zero, otherwise
        ' the concept. Me.Text must already contain the marker text, because the title is cut just
        ' before it; InStr counts from 1, hence the -1.
        If GetFirstClientCodeInput().IndiceCliente > 0 Or GetSecondClientCodeInput().IndiceCliente > 0 Then
            Me.Text = Me.Text.Substring(0, InStr(Me.Text, StringTable.GetString(-943711179)) - 1) & StringTable.GetString(-943711179) & GetDocumentFolioInput().SerieFolio & " con el Proveedor/Cliente : " & Client.RazonSocial
        Else
            Me.Text = Me.Text.Substring(0, InStr(Me.Text, StringTable.GetString(-943711179)) - 1) & StringTable.GetString(-943711179) & GetDocumentFolioInput().SerieFolio & " del Concepto : " & GetDocumentConceptInput().NombreConcepto
        End If
    End Sub

    Private Sub SetGeneralEnabled(ByVal p_Mostrar As Boolean)
        ' A thin wrapper around GeneralHabilitado.
        GeneralHabilitado(p_Mostrar)
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub HandleButtonClick(ByVal sender As Object, ByVal valor As Boolean)
        '----------------------------------------------------------------------------------------
        ObtenerFichas().BotonModificando(1) = True
        '----------------------------------------------------------------------------------------
        Dim m_Objeto As String = CType(sender, Control).Name
        ' Each handled click first marks tab 1 as modifying and then dispatches on the sender's
        ' control name, so the sender must be a Control. Every branch ends by sending TAB to move
        ' focus on.
        Select Case m_Objeto
            Case "stbConcepto"
                ActualizarBotones()

                SendKeys.Send("{TAB}")
            Case "stbConcepto2"
                ActualizarBotones()

                SendKeys.Send("{TAB}")
            Case "ImagenConfiguracion"
                ' Only the panel for the concept's link type is shown: the detail panel for 1 and
                ' the summary panel for 2; any other value hides both. The title is then rebuilt
                ' for the new concept.
                GetDetailPanel().Visible = (GetDocumentConceptInput().RelacionarCliente = 1)
                GetSummaryPanel().Visible = (GetDocumentConceptInput().RelacionarCliente = 2)

                ActualizarBotones()

                TituloVentana()

                SendKeys.Send("{TAB}")
            Case Else
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub HideAccessButton(ByVal sender As Object, ByVal e As EventArgs)
        ' Hides the access button when its event fires.
        accBoton.Hide()
    End Sub
    '------------------------------------------------------------------------------------

    Protected Overrides Sub BorrarPrincipal()
        ' Each line's celPartida is disposed before BorrarTodo clears the lines, since they are no
        ' longer reachable here once cleared. Lines without an object are skipped.
        SelectedSerieLote = Nothing

        For Each MiProducto As capLinea In GetCaptureInput().Lineas
            If MiProducto.Objeto Is Nothing Then Continue For
            CType(MiProducto.Objeto, celPartida).Dispose()
        Next

        GetCaptureInput().BorrarTodo(False)

        ' Detaching the handlers stops the capture control's events from reaching this form after
        ' teardown; the base teardown runs last.
        RemoveHandler GetCaptureInput().BotonAplicado, AddressOf HandleCellAction
        RemoveHandler GetCaptureInput().CampoProcesando, AddressOf ValidateCellValue

        RemoveHandler GetCaptureInput().CampoAplicado, AddressOf OnCellChanged
        RemoveHandler GetCaptureInput().CampoModificado, AddressOf EnableEditButton
        RemoveHandler GetCaptureInput().Errores, AddressOf ShowValidationError
        RemoveHandler GetCaptureInput().LineaCompleta, AddressOf ValidateLineAndAppend
        RemoveHandler GetCaptureInput().QuitarLinea, AddressOf ComputeAllowNewLine
        RemoveHandler GetCaptureInput().LineaEliminada, AddressOf ResetAfterLineChange

        MyBase.BorrarPrincipal()
    End Sub


    Private Sub HideAccessButtonOnShow(ByVal sender As Object, ByVal e As EventArgs)
        ' Hides the access button when the form's show event fires.
        accBoton.Hide()
    End Sub

    Public Overrides ReadOnly Property Nombre As String
        Get
            ' A fixed identifier for this form, independent of the class or window title.
            Return "frm_alMovimiento"
        End Get
    End Property

    Protected Sub MostrarTotales()
        ' The subtotal is formatted with a string-table format prefix followed by the company's
        ' decimal setting for purchase amounts.
        AppGlobals.SetFieldText(GetFooterPanel(), "SUBTOTAL", Format(DocumentTotal, StringTable.GetString(-943679844) & _datosEmpresa.DecimalImportesCompra))

        Dim p_MonedaTotales As DrataLor.ocxMostrarMoneda = GetCurrencyDisplay()

        ' The amount in words uses DocumentTotal times the display's exchange rate, e.g. 100 at
        ' TipoCambio 17.5 is spelled as 1750 with the currency's singular, plural and ending
        ' words.
        GetStatusLabel().Text = AppGlobals.Functions.CantidadLetra(DocumentTotal * GetCurrencyDisplay().TipoCambio, p_MonedaTotales.Singular, p_MonedaTotales.Plural, p_MonedaTotales.Final)

        p_MonedaTotales = Nothing
    End Sub
End Class
