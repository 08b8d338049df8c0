' Loads and saves a warehouse movement document on this form. LoadDocument either resets the first
' tab for a new document or fills it from the database: it reads the header, then each line with
' its product data, serial, lot or pedimento entries and location count. Guardar refuses to run
' until a new document has been edited, then runs SaveDocument between database commands.
' LoadDocument sets HasLocations, which Guardar reads to decide whether to open the location
' dialog. Both methods track each tab through the loaded and modifying flags of ObtenerFichas.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura

Partial Public Class frm_alMovimiento
    Inherits frmDatos

    ''' <summary>
    ''' Fills the tab given by Boton. Only tab 1 has any loading code. Any other value only marks
    ''' that tab as loaded and not modifying, except on a new document, where it exits and changes
    ''' no flags.
    ''' </summary>
    Private Sub LoadDocument(ByVal Boton As Long)

        ' A tab that is already loaded is never queried again. Clearing BotonCargado is the only
        ' way to force a reload.
        If ObtenerFichas().BotonCargado(Boton) Then Exit Sub

        ' A new document gets blank inputs and no database reads, and the save button is shown at
        ' once.
        If Me.Nuevo Then
            Select Case Boton
                Case 1
                    GetCurrencyDisplay().IndiceMoneda(0) = 0
                    GetDocumentConceptInput().IndiceConceptoDocumento = 0
                    GetClientCodeInput().IndiceCliente = 0
                    GetDetailPanel().Visible = False
                    GetSummaryPanel().Visible = False
                    GetRegistroActual().Hide()
                    ' The folio input is loaded as new, with empty series and folio.
                    GetDocumentFolioInput().CargarNuevo(True, "", "")
                    PrepararFicha(1)
                    ' Tab 1 is marked loaded but not yet modified. Guardar will not save a new
                    ' document until BotonModificando(1) becomes True.
                    ObtenerFichas().BotonModificando(1) = False
                    ObtenerFichas().BotonCargado(1) = True

                    Me.DocumentTotal = 0
                    GetPersonalInput().IndicePersonal = 0

                    Me.MostrarTotales()

                    ' This toolbar button is shown for new documents. Both the loaded-document
                    ' path and Guardar hide it again.
                    AppGlobals.Functions.BotonVisible(GetMenuToolStrip(), StringTable.GetString(-943684645), True, True)

                    Me.MostrarGuardar(True)

            End Select

            ' The flag updates at the end of the method are skipped here because case 1 already
            ' set them.
            Exit Sub

        End If

        Select Case Boton
            Case 1
                Dim Tabla As DataTable
                Dim Tabla2 As DataTable
                Dim Tabla3 As DataTable
                Dim Linea As Captura.capLinea
                Dim Partida As celPartida

                ' Reads the document header by appending the current Indice to a query text. The
                ' With block reads Rows(0), so it expects at least one row.
                Tabla = AppGlobals.Connection.Consultar(StringTable.GetString(-943653891) & Me.Indice, True)
                Try
                    AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, Tabla, StringTable.GetString(-943654285), False)

                    With Tabla.Rows(0)
                        GetDocumentFolioInput().IndiceFolio = .Item(StringTable.GetString(-943694072))
                        GetDocumentFolioInput().Serie = .Item(StringTable.GetString(-943715989))
                        GetDocumentFolioInput().Folio = .Item(StringTable.GetString(-943715995))

                        GetPersonalInput().IndicePersonal = .Item(StringTable.GetString(-943699405))

                        GetRegistroActual().Show()
                        GetRegistroActual().SetValue(.Item(StringTable.GetString(-943717819)), tvTipoCampo.PROyecto, .Item(StringTable.GetString(-943686608)))

                        GetClientCodeInput().IndiceCliente = .Item(StringTable.GetString(-943716875))
                        ' The currency input is indexed by one column and set from another.
                        GetCurrencyDisplay().IndiceMoneda(.Item(StringTable.GetString(-943717442))) = .Item(StringTable.GetString(-943703060))
                        GetDocumentConceptInput().IndiceConceptoDocumento = .Item(StringTable.GetString(-943703066))

                        ' Both client inputs are cleared and hidden first, so each one shows only
                        ' when the concept's RelacionarCliente value selects it.
                        GetClientCodeInput().IndiceCliente = 0
                        GetSecondClientCodeInput().IndiceCliente = 0

                        CType(GetClientCodeInput(), Control).Hide()
                        CType(GetSecondClientCodeInput(), Control).Hide()

                        'Introducido porque para salida solo se mostraba si relacionar cliente era 1
                        If GetDocumentConceptInput().RelacionarCliente = 1 Then
                            GetClientCodeInput().IndiceCliente = .Item(StringTable.GetString(-943716875))
                            CType(GetClientCodeInput(), Control).Show()
                        End If

                        ' For example, RelacionarCliente = 2 shows only the second client input
                        ' and the summary panel. Any value other than 1 or 2 leaves both client
                        ' inputs and both panels hidden.
                        If GetDocumentConceptInput().RelacionarCliente = 2 Then
                            GetSecondClientCodeInput().IndiceCliente = .Item(StringTable.GetString(-943716875))
                            CType(GetSecondClientCodeInput(), Control).Show()
                        End If

                        ' Runs after the client inputs are set, so it sees the client chosen
                        ' above.
                        LoadClientData()

                        Me.DocumentTotal = .Item(StringTable.GetString(-943715327))
                        Me.MostrarTotales()
                        ' The stored state column is cast straight to dcEstadoDocumento.
                        Me._documentState = CType(.Item(StringTable.GetString(-943704759)), dcEstadoDocumento)
                        AppGlobals.Functions.BotonVisible(GetMenuToolStrip(), StringTable.GetString(-943684645), False, True)

                        GetCampoTexto().Text = AppGlobals.Connection.LeerObservaciones(_objectType, Me.Indice)


                        ' The detail panel is shown for RelacionarCliente = 1 and the summary
                        ' panel for 2, matching the client input that was made visible.
                        GetDetailPanel().Visible = GetDocumentConceptInput().RelacionarCliente = 1
                        GetSummaryPanel().Visible = GetDocumentConceptInput().RelacionarCliente = 2
                    End With
                Finally
                    ' The header table is disposed here before the Tabla variable is reused for
                    ' the lines query.
                    If Tabla IsNot Nothing Then Tabla.Dispose()
                End Try

                ' Drawing is turned off while lines are rebuilt and turned back on after the loop.
                ' HasLocations is reset so only this document's lines can set it.
                GetCaptureInput().Dibujar = False
                HasLocations = False
                Tabla = AppGlobals.Connection.Consultar(StringTable.GetString(-943654260) & Me.Indice, True)

                Try
                    ' Existing grid lines are removed first, so a load never adds to lines from an
                    ' earlier load.
                    GetCaptureInput().BorrarLineas(False)

                    For Each r As DataRow In Tabla.Rows
                        ' Each database row becomes one grid line. A new celPartida object on the
                        ' line holds the product settings that the grid cells do not show.
                        Linea = GetCaptureInput().AgregarLinea(r.Item(StringTable.GetString(-943717056)), False, Nothing, False, 0)
                        Linea.Objeto = New celPartida
                        Partida = CType(Linea.Objeto, celPartida)

                        Partida.IndiceProducto_FactorUnidad = r.Item(StringTable.GetString(-943700982))
                        Partida.IndiceTipoUnidad = r.Item(StringTable.GetString(-943662848))

                        Partida.TipoProducto = r.Item(StringTable.GetString(-943718184))
                        Partida.CantidadUnidades = r.Item(StringTable.GetString(-943714849))

                        Partida.ImpuestoIndependiente = r.Item(StringTable.GetString(-943714845))

                        Partida.IndiceDocumentoOrigen = r.Item(StringTable.GetString(-943654200))
                        Partida.IndiceMovimientoOrigen = r.Item(StringTable.GetString(-943656568))

                        Partida.ManejaNumeroSerie = r.Item(StringTable.GetString(-943704795))
                        Partida.ManejaPedimento = r.Item(StringTable.GetString(-943704769))
                        Partida.ManejaLote = r.Item(StringTable.GetString(-943715924))
                        Partida.ManejaUbicacion = r.Item(StringTable.GetString(-943665947))

                        Partida.AlmacenProcesado = r.Item(StringTable.GetString(-943694227))

                        Partida.IndiceProducto = r.Item(StringTable.GetString(-943716875))

                        Partida.IndiceGrupoCompatible = r.Item(StringTable.GetString(-943699609))
                        Partida.IndiceFactorUnidad = r.Item(StringTable.GetString(-943717558))
                        Partida.IndiceAlmacen = r.Item(StringTable.GetString(-943714588))

                        Linea.Valor(StringTable.GetString(-943692747)) = r.Item(StringTable.GetString(-943706937))
                        Linea.Valor(StringTable.GetString(-943661157)) = r.Item(StringTable.GetString(-943716328))


                        Linea.Valor(StringTable.GetString(-943661138)) = r.Item(StringTable.GetString(-943704759))
                        ' Some columns get an Adicional value of -1. The location column gets the
                        ' numeric location index instead.
                        Linea.Adicional(StringTable.GetString(-943661138)) = -1
                        Linea.Valor(StringTable.GetString(-943707827)) = r.Item(StringTable.GetString(-943717442))
                        Linea.Valor(StringTable.GetString(-943681066)) = r.Item(StringTable.GetString(-943714819))
                        Linea.Valor(StringTable.GetString(-943706520)) = r.Item(StringTable.GetString(-943715327))
                        Linea.Valor(StringTable.GetString(-943654078)) = AppGlobals.Connection.LeerObservaciones(dcTipoObjeto.clsProducto, r.Item(StringTable.GetString(-943717056)))
                        Linea.Valor(StringTable.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, r.Item(StringTable.GetString(-943714588)), "")
                        Linea.Adicional(StringTable.GetString(-943669230)) = -1

                        ' Only warehouse entries and exits show a location per line.
                        Select Case _objectType
                            Case dcTipoObjeto.clsEntradaAlmacen, dcTipoObjeto.clsSalidaAlmacen
                                Linea.Valor(StringTable.GetString(-943654059)) = AppGlobals.Variables.MostrarUbicacion(AppGlobals.Connection, r.Item(StringTable.GetString(-943699603)))
                                Linea.Adicional(StringTable.GetString(-943654059)) = CLng(r.Item(StringTable.GetString(-943699603)))
                        End Select

                        ' These two cells are locked by setting CeldaEditable to 0.
                        Linea.CeldaEditable(StringTable.GetString(-943692747)) = 0
                        Linea.CeldaEditable(StringTable.GetString(-943661138)) = 0

                        ' A line needs the extra query if any one tracking flag is 1. For example,
                        ' ManejaLote = 1 with the other two flags at 0 still runs it.
                        If Partida.ManejaNumeroSerie = 1 Or Partida.ManejaLote = 1 Or Partida.ManejaPedimento = 1 Then
                            Tabla2 = AppGlobals.Connection.Consultar(StringTable.GetString(-943654206) & CStr(r.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943708855), True)
                            Try
                                For Each Fila As DataRow In Tabla2.Rows
                                    ' Each returned row adds one serial, lot or pedimento entry to
                                    ' the line, along with the line's three tracking flags.
                                    Partida.AgregarSerieLotePedimento(
                                        CStr(Fila.Item(StringTable.GetString(-943716409))),
                                        CStr(Fila.Item(StringTable.GetString(-943717850))),
                                        CDate(Fila.Item(StringTable.GetString(-943715989))),
                                        CDate(Fila.Item(StringTable.GetString(-943714849))),
                                        CStr(Fila.Item(StringTable.GetString(-943714845))),
                                        CStr(Fila.Item(StringTable.GetString(-943717442))),
                                        CDate(Fila.Item(StringTable.GetString(-943714819))),
                                        CDec(Fila.Item(StringTable.GetString(-943715327))),
                                        CLng(Val(Fila.Item(StringTable.GetString(-943715301)))),
                                        Partida.ManejaNumeroSerie,
                                        Partida.ManejaLote,
                                        Partida.ManejaPedimento,
                                        CDec(Fila.Item(StringTable.GetString(-943706937))),
                                        CLng(Fila.Item(StringTable.GetString(-943717056))),
                                        CLng(Fila.Item(StringTable.GetString(-943665355))),
                                        CLng(Fila.Item(StringTable.GetString(-943704759))),
                                        CLng(Fila.Item(StringTable.GetString(-943665329))))
                                Next

                                ' The tracking cell shows a marker text only when entries were
                                ' found. Otherwise it stays empty.
                                If Tabla2.Rows.Count > 0 Then
                                    Linea.Valor(StringTable.GetString(-943692287)) = StringTable.GetString(-943659762)
                                Else
                                    Linea.Valor(StringTable.GetString(-943692287)) = ""
                                End If
                            Finally
                                If Tabla2 IsNot Nothing Then Tabla2.Dispose()
                            End Try
                        Else
                            ' Products without tracking get an empty tracking cell, set to
                            ' editable mode 5.
                            Linea.Valor(StringTable.GetString(-943692287)) = ""
                            Linea.CeldaEditable(StringTable.GetString(-943692287)) = 5
                        End If

                        ' Only warehouse exits fill this extra warehouse-code column, with the
                        ' numeric index kept in Adicional.
                        If _objectType = dcTipoObjeto.clsSalidaAlmacen Then
                            Linea.Adicional(StringTable.GetString(-943654043)) = CLng(r.Item(StringTable.GetString(-943699599)))
                            Linea.Valor(StringTable.GetString(-943654043)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, r.Item(StringTable.GetString(-943699599)), "")
                        End If

                        ' Only when EmpresaValida is set, each line's location count is queried by
                        ' line ID, and the code reads Rows(0). One line with a count above zero
                        ' keeps HasLocations True for the rest of the document.
                        If EmpresaValida Then
                            Tabla3 = AppGlobals.Connection.Consultar(StringTable.GetString(-943659760) & Linea.ID, True)
                            Try
                                If CLng(Tabla3.Rows(0).Item(StringTable.GetString(-943711212))) > 0 Then
                                    HasLocations = True

                                End If
                            Finally
                                If Tabla3 IsNot Nothing Then Tabla3.Dispose()
                            End Try
                        End If
                    Next
                    ' For entries and exits, these two whole columns are set to editable mode 2
                    ' after all lines exist.
                    Select Case _objectType
                        Case dcTipoObjeto.clsEntradaAlmacen, dcTipoObjeto.clsSalidaAlmacen
                            GetCaptureInput().ColumnaEditable(StringTable.GetString(-943681066)) = 2
                            GetCaptureInput().ColumnaEditable(StringTable.GetString(-943706520)) = 2
                    End Select

                    GetCaptureInput().Dibujar = True
                Finally
                    If Tabla IsNot Nothing Then Tabla.Dispose()
                End Try

                If HasLocations Then

                    ' The toolbar is read, changed and written back twice. The separator is stored
                    ' before the strip is read again to add the location button, whose clicks go
                    ' to BarraBotonClick.
                    Dim Barra As ToolStrip = GetMenuToolStrip()
                    AppGlobals.AddToolStripSeparator(Barra, StringTable.GetString(-943683263), "")
                    SetMenuToolStrip(Barra)
                    Barra = GetMenuToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, Barra, StringTable.GetString(-943654059), 34, StringTable.GetString(-943654059), "", 0, AddressOf BarraBotonClick, "", 1)
                    SetMenuToolStrip(Barra)

                End If

                AppGlobals.ShowNotesForType(Me, Me._objectType, Me.Indice)

        End Select

        ' Reached only for existing documents. The tab is marked loaded and unmodified, and the
        ' save button is hidden.
        ObtenerFichas().BotonModificando(Boton) = False
        ObtenerFichas().BotonCargado(Boton) = True
        Me.MostrarGuardar(False)

    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new document that was never edited is not saved, and False is returned.
        If Me.Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False
        If Me.ValidateAction(1) = False Then Return False

        ' Espera_Guardar(True) is paired with Espera_Guardar(False) on both the failure and
        ' success paths.
        Espera_Guardar(True)

        ' One command runs before SaveDocument. A second runs only if SaveDocument returns False,
        ' and a third only after it succeeds.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        If Me.SaveDocument(1) = False Then
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        End If

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
        ' Guardado is called while Nuevo still shows whether the document was new. Nuevo is
        ' cleared only after the entry move below.
        Me.Guardado(Me.Indice, Me.Nuevo)
        Espera_Guardar(False)

        If Me.Nuevo Then
            ' The open entry is moved from IndiceOrigen to the index the save produced.
            AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
            Me.Nuevo = False
        End If

        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943708812))
        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943659665))
        ' After a save the tab counts as unmodified, so the save button is hidden.
        ObtenerFichas().BotonModificando(1) = False
        Me.MostrarGuardar(False)

        ' HasLocations holds whatever value the last LoadDocument run set. For example, an
        ' existing entry with one located line, when EmpresaValida is set, opens the dialog after
        ' each save.
        If EmpresaValida And HasLocations Then
            Select Case _objectType
                Case dcTipoObjeto.clsVenta, dcTipoObjeto.clsEntradaAlmacen, dcTipoObjeto.clsSalidaAlmacen


                    ' The form is disabled while the location dialog is open and enabled again
                    ' when it returns.
                    GeneralHabilitado(False)

                    DocumentOperations.ShowLocationDialog(Me.Empresa, Me.Indice, Me._objectType, Me, False)
                    GeneralHabilitado(True)

            End Select
        End If

        ' Hides the same toolbar button that a loaded document hides, so a saved new document
        ' matches an existing one.
        AppGlobals.Functions.BotonVisible(GetMenuToolStrip(), StringTable.GetString(-943684645), False, True)

        ' Returns the base class result only after all local steps have succeeded.
        Return MyBase.Guardar()
    End Function

End Class
