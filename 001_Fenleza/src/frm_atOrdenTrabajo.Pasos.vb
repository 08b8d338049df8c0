' Loads the work-order form's tabs on demand and saves the order. ApplyStep fills a tab only if
' ObtenerFichas has not marked it loaded. For a new order it clears fields and pre-fills them from
' the client's first address row. For an existing order it reads the order row, builds
' _workflowLine for the order and LineaFlujoTrabajo for the receivable, and sets toolbar buttons
' and helper filters from their state. Tabs 6 and 7 reuse the process index of the line that tab 1
' built. Guardar wraps SaveRecord in a transaction and, after a first save, clears tab 1's loaded
' flag so it reloads as an existing order.
Imports DrataLor

Partial Public Class frm_atOrdenTrabajo
    Inherits frmDatos

    ''' <summary>
    ''' Fills the tab for indiceBoton at most once until its BotonCargado flag is cleared again. For
    ''' a new order only tab 1 is handled, and it marks itself loaded inside its own case. For an
    ''' existing order every index reaches the flag updates at the end, including indexes with no
    ''' case of their own.
    ''' </summary>
    Private Sub ApplyStep(ByVal indiceBoton As Long)

        ' Skips the work when the tab is already loaded, so switching back to a tab does not run
        ' its queries again or overwrite edits.
        If Me.ObtenerFichas().BotonCargado(indiceBoton) Then Exit Sub

        If Me.Nuevo Then

            Select Case indiceBoton
                Case 1
                    ' A new order starts with no workflow line, so any line left from an earlier
                    ' load is disposed before the fields are reset.
                    If Not IsNothing(_workflowLine) Then
                        _workflowLine.Dispose()
                        _workflowLine = Nothing
                    End If
                    Me.StepEditable = False
                    Me.AutoAdvance = False
                    Me.ObtenerFichas().BotonModificando(1) = False
                    Me.ObtenerFichas().BotonCargado(1) = True

                    Me.MostrarGuardar(True)

                    Me.GetConfirmButton02().Tag = 0
                    Me.GetConfirmButton02().Text = String.Empty
                    Me.Bz01.Hide()
                    Me.GetTitlePanel().Hide()
                    ' New orders start in the Capturado state, and the folio is prepared for a
                    ' fresh number.
                    Me._documentState = Estructuras.dcEstadoDocumento.Capturado

                    Me.GetFolioDocumento().CargarNuevo(True, String.Empty, String.Empty)
                    Me.ContactIndex = 0
                    Me._contractIndex = 0
                    Me.PhoneIndex = 0
                    Me._activityIndex = 0
                    Me._conditionIndex = 0 'Condicion Comercial
                    ' The button shows the formatted date while Tag keeps the raw DateTime, so
                    ' later code can read the date without parsing the text.
                    Me.GetDateButton().Text = AppGlobals.Functions.Formato(Now, Estructuras.tvTipoCampo.Fecha, 0, True, False)
                    Me.GetDateButton().Tag = Now
                    Me.GetPersonalControl().IndicePersonal = 0
                    Me.LoadFlowState()
                    ' Loads the addresses of the client identified by RelatedDocumentId. Only the
                    ' first row is used. With no rows FlowStepId becomes 0 and the other fields
                    ' keep the reset values set above.
                    Dim dtDirecciones As DataTable = AppGlobals.Connection.Consultar("select * from CXCClientesDirecciones where IndiceCliente = " & RelatedDocumentId, True)
                    Try
                        If dtDirecciones.Rows.Count > 0 Then
                            With dtDirecciones.Rows(0)
                                Me.FlowStepId = .Item("IndiceDireccion")
                                Me._addressIndex = .Item("IndiceContacto")
                                Me.GetTextBox03().Text = .Item("NombreContacto")
                                Me.GetTextBox02().Text = .Item("Calle")
                                Me.GetTextBox04().Text = .Item("EntidadFederativa")
                                Me.ContactIndex = .Item("DiasServicio")
                                Me.OriginalSubType = .Item("SubTipoObjeto")
                                ' Contract, validity and responsible fields are copied only when
                                ' StepEditable is True after LoadFlowState runs. Otherwise they
                                ' stay at the zero values set above.
                                If Me.StepEditable Then
                                    Me._contractIndex = .Item("IndiceReferencia") 'Contrato
                                    Me.PhoneIndex = .Item("IndiceReferenciaFila") 'Contrato Detalle
                                    If .Item("Vigencia") IsNot DBNull.Value Then Me.GetTextBox06().Text = .Item("Vigencia")
                                    If .Item("ResponsableServicio") IsNot DBNull.Value Then Me.GetResponsibleBox().Text = .Item("ResponsableServicio")
                                    ' The commercial condition is looked up only for a real
                                    ' contract. A contract index of 0 leaves _conditionIndex at 0.
                                    If Me._contractIndex > 0 Then
                                        Me._conditionIndex = AppGlobals.Connection.IndiceCondicionContratoVigente(Me._contractIndex, Date.MinValue, Date.MinValue)
                                    End If
                                End If
                                ' Panel 12 is hidden only when all three hold: the service
                                ' subtype, no contract, and a step that is not editable.
                                If Me.OriginalSubType = Estructuras.dcSubTipoObjeto.OrdenTrabajo_Servicios And Me._contractIndex = 0 And Not Me.StepEditable Then Me.GetPanel12().Hide()
                            End With
                        Else
                            Me.FlowStepId = 0
                        End If
                    Finally
                        If dtDirecciones IsNot Nothing Then dtDirecciones.Dispose()
                    End Try

                    ' In a new order the content, main and signature panels stay hidden. For an
                    ' existing order the main panel is shown further below.
                    Me.GetContentPanel().Hide()
                    Me.GetMainPanel().Hide()
                    Me.GetSignaturePanel().Hide()
            End Select

        Else

            Select Case indiceBoton
                Case 1
                    ' Rows(0) assumes the order with index Me.Indice exists. An empty result
                    ' throws before any field is filled, and the Finally block still disposes the
                    ' table.
                    Dim dtOrden As DataTable = AppGlobals.Connection.Consultar("select * from fintATOrdenesTrabajo where IndiceOrdenTrabajo = " & Me.Indice, True)
                    Try
                        Dim fila As DataRow = dtOrden.Rows(0)

                        With fila
                            Me._lineNumber = .Item("IndiceAdicionales")

                            ' The generic field loader runs first, so the explicit assignments
                            ' after it decide the final value of any field they both touch.
                            AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, dtOrden, "", False)

                            ' The stored state is kept in _previousState as well, because the
                            ' button rules below compare against it separately from
                            ' _documentState.
                            Me._previousState = .Item("ObjetoEstado")

                            Me.FlowStepId = .Item("IndiceDireccion")
                            Me.GetFolioDocumento().IndiceFolio = .Item("IndiceFolio")
                            Me.GetFolioDocumento().Serie = .Item("Serie")
                            Me.GetFolioDocumento().Folio = .Item("Folio")
                            Me.Bz01.Show()
                            Me.Bz01.SetValue(CDate(.Item("FechaDocumento")), Estructuras.tvTipoCampo.Fecha, CStr(.Item("SerieFolio")))
                            Me.GetTitleLabel().Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "lbl_Paso.Text", 16, String.Empty) & " " & AppGlobals.Functions.Formato(CDate(.Item("FechaPaso")), Estructuras.tvTipoCampo.Fecha, 0, True, False)
                            Me._clientIndex = .Item("IndiceCliente")
                            Me.ContactIndex = .Item("DiasServicio")
                            Me._contractIndex = .Item("IndiceReferencia")
                            Me.PhoneIndex = .Item("IndiceReferenciaFila")
                            Me.RelatedDocumentId = .Item("IndiceCuentaPorCobrar")
                            Me._activityIndex = .Item("IndiceActividades")
                            Me._conditionIndex = .Item("IndiceCondicionComercial")

                            Me._documentState = .Item("ObjetoEstado")

                            ' The stored state is shifted by 10 before the cast, so a stored 3 is
                            ' passed as 13.
                            Me.GetFolioDocumento().EstadoDocumento(CType(Me._documentState + 10, Estructuras.dcEstadoDocumento), Date.MinValue)
                            If Not .IsNull("DescripcionProcesoLineaFlujoTrabajo") Then Me.GetConfirmButton02().Text = .Item("DescripcionProcesoLineaFlujoTrabajo")
                            Me.GetConfirmButton02().Tag = CLng(.Item("AutorProcesoLineaFlujoTrabajo"))

                            If .Item("Vigencia") IsNot DBNull.Value Then Me.GetTextBox06().Text = .Item("Vigencia")
                            If .Item("ResponsableServicio") IsNot DBNull.Value Then Me.GetResponsibleBox().Text = .Item("ResponsableServicio")

                            Me.GetDateButton().Tag = CDate(.Item("FechaPaso"))
                            Me.GetDateButton().Text = AppGlobals.Functions.Formato(.Item("FechaPaso"), Estructuras.tvTipoCampo.Fecha, 0, True, False)
                            Me.GetPersonalControl().IndicePersonal = .Item("IndicePersonal")
                            ' A step index of 0 means the order has no workflow step of its own,
                            ' so the line is derived from another record. A nonzero index rebuilds
                            ' both lines directly from that step.
                            If CLng(.Item("IndicePasoFlujoTrabajo")) = 0 Then
                                If Not IsNothing(Me._workflowLine) Then
                                    Me._workflowLine.Dispose()
                                    Me._workflowLine = Nothing
                                End If
                                ' When Nivel is positive it holds the index of another work order.
                                ' That order's activity index, with the current
                                ' LineaFlujoTrabajo's line index, seeds _workflowLine, which is
                                ' then advanced for this order's author.
                                If CLng(.Item("Nivel")) > 0 Then
                                    Dim dtNivel As DataTable = AppGlobals.Connection.Consultar("select * from fintATOrdenesTrabajo where IndiceOrdenTrabajo = " & CStr(CLng(.Item("Nivel"))), True)
                                    Try
                                        Me._workflowLine = New clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, CLng(dtNivel.Rows(0).Item("IndiceActividades")), Estructuras.dcTipoObjeto.Actividad, AppGlobals.Connection)
                                        Me._workflowLine.AvanzarDocumento(CLng(.Item("AutorProcesoLineaFlujoTrabajo")), Estructuras.dcTipoObjeto.OrdenTrabajo)
                                    Finally
                                        If dtNivel IsNot Nothing Then dtNivel.Dispose()
                                    End Try
                                Else
                                    ' Without a parent order, the receivable's line comes from the
                                    ' first work order that shares the same IndiceCuentaPorCobrar.
                                    ' Its process index then decides between a new line and one
                                    ' advanced from that process.
                                    Dim dtCuenta As DataTable = AppGlobals.Connection.Consultar("Select * from fintATOrdenesTrabajo Where IndiceCuentaPorCobrar = " & Me.RelatedDocumentId, True)
                                    Try
                                        Me.LineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(dtCuenta.Rows(0).Item("IndicePasoFlujoTrabajo")), Me.RelatedDocumentId, Estructuras.dcTipoObjeto.CuentaPorCobrar, AppGlobals.Connection)
                                    Finally
                                        If dtCuenta IsNot Nothing Then dtCuenta.Dispose()
                                    End Try
                                    If Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo = 0 Then
                                        ' No process exists on the receivable yet, so a fresh line
                                        ' is built from the company, the author kept in the
                                        ' confirm button's Tag, and the client.
                                        Me._workflowLine = New clsLineaFlujoTrabajo(Me.Empresa, CLng(Me.GetConfirmButton02().Tag), Estructuras.dcTipoObjeto.OrdenTrabajo, Me._clientIndex, AppGlobals.Connection)
                                    Else
                                        Me._workflowLine = New clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                                        Me._workflowLine.AvanzarDocumento(CLng(.Item("AutorProcesoLineaFlujoTrabajo")), Estructuras.dcTipoObjeto.OrdenTrabajo)
                                    End If
                                End If
                            Else
                                ' Both lines are disposed before being replaced, so the objects
                                ' from an earlier load are not left undisposed.
                                If Not IsNothing(Me._workflowLine) Then
                                    Me._workflowLine.Dispose()
                                    Me._workflowLine = Nothing
                                End If
                                If Not IsNothing(Me.LineaFlujoTrabajo) Then
                                    Me.LineaFlujoTrabajo.Dispose()
                                    Me.LineaFlujoTrabajo = Nothing
                                End If
                                Me._workflowLine = New clsLineaFlujoTrabajo(CLng(.Item("IndicePasoFlujoTrabajo")), Me.Indice, Estructuras.dcTipoObjeto.OrdenTrabajo, AppGlobals.Connection)
                                Me.LineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(.Item("IndicePasoFlujoTrabajo")), Me.RelatedDocumentId, Estructuras.dcTipoObjeto.CuentaPorCobrar, AppGlobals.Connection)
                            End If

                            ' UsuariosProgramados is a pipe-delimited list, so the user ID is
                            ' wrapped in pipes to match whole entries. For example, user 1 does
                            ' not match "|12|3|". A cancelled order, or a user who is neither
                            ' scheduled nor allowed to see other companies' documents, loses
                            ' Terminar here.
                            If Me._documentState = Estructuras.dcEstadoDocumento.Cancelado Or (Not _workflowLine.UsuariosProgramados.Contains("|" & LicenseManager.CurrentUser.ID & "|") And Not LicenseManager.HasPermission("verdocumentosdeotrasempresas", Me.Empresa)) Then
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Terminar", False, True)
                            End If

                            ' Cancelled orders lose Programar and Presentar and gain Autorizar. In
                            ' every other state Autorizar is hidden.
                            If Me._documentState = Estructuras.dcEstadoDocumento.Cancelado Then
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Programar", False, True)
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Presentar", False, True)
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Autorizar", True, True)
                            Else
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Autorizar", False, True)
                            End If

                            Me.GetFolioDocumento().EstadoPaso(_workflowLine)

                            ' Both flags need the stored value 1 and a state other than Capturado.
                            ' A captured order is therefore never read-only or completed here,
                            ' whatever the stored values say.
                            Me.IsReadOnly = CByte(.Item("Parcial")) = 1 And Me._documentState <> Estructuras.dcEstadoDocumento.Capturado
                            Me.StepCompleted = CByte(.Item("Parciales")) = 1 And Me._documentState <> Estructuras.dcEstadoDocumento.Capturado

                            ' This block sets Terminar and Imprimir again, so their final
                            ' visibility comes from here. Both are shown only when the user is
                            ' allowed, both lines are Programado, and the previous state is
                            ' Presentado. Terminar then needs a step that is neither read-only nor
                            ' completed; Imprimir needs a read-only step that is not completed.
                            If (LicenseManager.HasPermission("verdocumentosdeotrasempresas", Me.Empresa) Or Me._workflowLine.UsuariosProgramados.Contains("|" & LicenseManager.CurrentUser.ID & "|")) And (Me.LineaFlujoTrabajo.Estado = Estructuras.flEstadoPaso.Programado And Me._workflowLine.Estado = Estructuras.flEstadoPaso.Programado) And Me._previousState = Estructuras.dcEstadoDocumento.Presentado Then
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Terminar", Not Me.IsReadOnly And Not Me.StepCompleted, True)
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Imprimir", Me.IsReadOnly And Not Me.StepCompleted, True)
                            Else
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Terminar", False, True)
                                AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Imprimir", False, True)
                            End If

                            Me.LoadFlowState()

                            ' _subType must be set before BuildMenus runs and before it is
                            ' compared further below.
                            Me._subType = .Item("SubTipoObjeto")
                            Me.BuildMenus()

                            Me.GetCodigoClienteControl().IndiceCliente = Me._clientIndex
                            Me.GetCodigoClienteControl().IndiceDireccion = .Item("IndiceContacto")
                            Me.GetCodigoClienteControl().MostrarGuardar(False, False)

                            ' The content panel is shown only for a completed step, matching the
                            ' activity details loaded below.
                            Me.GetContentPanel().Visible = Me.StepCompleted

                            Me.RefreshStatus()
                        End With
                    Finally
                        If dtOrden IsNot Nothing Then dtOrden.Dispose()
                    End Try

                    ' For a completed step, the first workflow relation whose related object is
                    ' this order's activity supplies the activity name and text. Coordinates are
                    ' applied only when Latitud is not null.
                    If Me.StepCompleted Then
                        Dim dtRelaciones As DataTable = AppGlobals.Connection.Consultar("select * from fintATRelacionesFlujoTrabajo where IndiceObjetoOrigen = " & Estructuras.dcTipoObjeto.Actividad & " and IndiceObjetoRelacionado = " & Me._activityIndex, True)
                        Try
                            If dtRelaciones.Rows.Count > 0 Then
                                With dtRelaciones.Rows(0)
                                    Me.GetDescriptionLabel().Text = AppGlobals.Variables.MostrarNombreActividad(AppGlobals.Connection, CLng(dtRelaciones.Rows(0).Item("IndiceRecurso")))
                                    Me.GetDescriptionBox().Text = CStr(dtRelaciones.Rows(0).Item("Actividad"))
                                    Me.GetLabel01().Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "lbl_Paso.Text", 17, String.Empty)
                                    If Not .IsNull("Latitud") Then
                                        Me.Latitud = .Item("Latitud")
                                        Me.Longitud = .Item("Longitud")
                                        Me.MostrarUbicacion(Me.BarraPrincipal)
                                    End If
                                End With
                            End If
                        Finally
                            If dtRelaciones IsNot Nothing Then dtRelaciones.Dispose()
                        End Try
                    End If

                    Me.GetMainPanel().Show()
                    Me.Bz01.SendToBack()

                    ' The title panel, which shows the step date, is visible only for a read-only
                    ' step.
                    Me.GetTitlePanel().Visible = Me.IsReadOnly

                    ' _Todas acts as "no subtype", so the form's SubTipoObjeto keeps its current
                    ' value in that case.
                    If Me._subType <> Estructuras.dcSubTipoObjeto._Todas Then Me.SubTipoObjeto = Me._subType

                    AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "ImprimirCarta", Me.RelatedDocumentId > 0 And Me.TipoObjetoPropietario <> Estructuras.dcTipoObjeto.CuentaPorCobrar, False)

                    ' Cancelling is offered only when neither the current nor the previous state
                    ' is Presupuestado, the user has the cancel permission, and the order is not a
                    ' warranty order. A budgeted order instead loses Terminar and Programar.
                    If Not Me._documentState = Estructuras.dcEstadoDocumento.Presupuestado And Not Me._previousState = Estructuras.dcEstadoDocumento.Presupuestado Then
                        If LicenseManager.HasPermission("cancelardocumentos", Me.Empresa) And Me._subType <> Estructuras.dcSubTipoObjeto.OrdenTrabajo_Garantia Then Me.MostrarCancelar(Me.GetToolStrip01())
                    Else
                        AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Terminar", False, False)
                        AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Programar", False, False)
                    End If

                    ' Each helper receives the process line index and the same order, contract,
                    ' staff and line filters. Its Cantidades button is hidden once the step is
                    ' completed.
                    If Me._hasLinePanel Then
                        Me.GetFyHelper01().AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo
                        Me.GetFyHelper01().SetObjectFilters(Me.Empresa, Estructuras.dcTipoObjeto.Refaccion, Me._workflowLine.IndiceCliente, Estructuras.dcTipoObjeto.OrdenTrabajo, Me.Indice, Estructuras.dcTipoObjeto.OrdenTrabajo)
                        Me.GetFyHelper01().SetFilters(Me._conditionIndex, Me.Indice, 0, Me._contractIndex, Me.GetPersonalControl().IndicePersonal, Me._lineNumber)
                        If Me.StepCompleted Then
                            AppGlobals.Functions.BotonVisible(Me.GetFyHelper01().GetToolStrip(), "Cantidades", False, True)
                        End If
                    End If

                    ' Helper 02 always receives the process index. Its filters are set only with
                    ' dispatch selection, and without it Cantidades is always hidden.
                    Me.GetFyHelper02().AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo
                    If Me._hasDispatchSelection Then
                        Me.GetFyHelper02().SetObjectFilters(Me.Empresa, Estructuras.dcTipoObjeto.Mensaje, Me._workflowLine.IndiceCliente, Estructuras.dcTipoObjeto.OrdenTrabajo, Me.Indice, Estructuras.dcTipoObjeto.OrdenTrabajo)
                        Me.GetFyHelper02().SetFilters(Me._conditionIndex, Me.Indice, 0, Me._contractIndex, Me.GetPersonalControl().IndicePersonal, Me._lineNumber)
                        If Me.StepCompleted Then
                            AppGlobals.Functions.BotonVisible(Me.GetFyHelper02().GetToolStrip(), "Cantidades", False, True)
                        End If
                    Else
                        AppGlobals.Functions.BotonVisible(Me.GetFyHelper02().GetToolStrip(), "Cantidades", False, True)
                    End If

                    If Me._hasSpecialMenu Then
                        Me.GetFyHelper03().AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo
                        Me.GetFyHelper03().SetObjectFilters(Me.Empresa, Estructuras.dcTipoObjeto.OrdenTrabajoAdicional, Me._workflowLine.IndiceCliente, Estructuras.dcTipoObjeto.OrdenTrabajo, Me.Indice, Estructuras.dcTipoObjeto.OrdenTrabajo)
                        Me.GetFyHelper03().SetFilters(Me._conditionIndex, Me.Indice, 0, Me._contractIndex, Me.GetPersonalControl().IndicePersonal, Me._lineNumber)
                        If Me.StepCompleted Then
                            AppGlobals.Functions.BotonVisible(Me.GetFyHelper03().GetToolStrip(), "Cantidades", False, True)
                        End If
                    End If

                    AppGlobals.ShowNotesForType(Me, Estructuras.dcTipoObjeto.OrdenTrabajo, Me.Indice)

                    ' Pasar and Autorizado share one rule: the step is not completed, the order is
                    ' not Presupuestado, and the order's line is Programado.
                    AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Pasar", Not Me.StepCompleted And Me._documentState <> Estructuras.dcEstadoDocumento.Presupuestado And Me._workflowLine.Estado = Estructuras.flEstadoPaso.Programado, True)
                    AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Autorizado", Not Me.StepCompleted And Me._documentState <> Estructuras.dcEstadoDocumento.Presupuestado And Me._workflowLine.Estado = Estructuras.flEstadoPaso.Programado, True)
                    AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "CreditoEspecial", Me._contractIndex > 0, True)

                Case 6
                    ' In this method _workflowLine is assigned only by case 1, so tabs 6 and 7
                    ' depend on that tab having been loaded first.
                    Me.InvoicePanel.AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo

                Case 7
                    Me.ShipmentPanel.AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo

            End Select

            ' Marks the tab loaded so the check at the top skips it on later calls.
            Me.ObtenerFichas().BotonModificando(indiceBoton) = False
            Me.ObtenerFichas().BotonCargado(indiceBoton) = True
        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new order with no changes on tab 1 has nothing to save, so the method returns False
        ' without opening a transaction.
        If Me.Nuevo And Not Me.ObtenerFichas().BotonModificando(1) Then Return False

        If Not Me.ValidateModification(1) Then Return False

        Me.Espera_Guardar(True)

        ' _mode is reset before saving so that a value left by an earlier save cannot close the
        ' form. Only a 1 present after SaveRecord closes it.
        Me._mode = 0

        ' The begin, rollback and commit statements run on the same AppGlobals.Connection as
        ' SaveRecord, so its writes are all committed or all rolled back together.
        AppGlobals.Connection.Ejecutar("begin tran", False)

        If Not Me.SaveRecord(1) Then
            AppGlobals.Connection.Ejecutar("rollback tran", False)
            Me.Espera_Guardar(False)
            Return False
        End If

        AppGlobals.Connection.Ejecutar("commit tran", False)

        ' Guardado and MoveOpenEntry run while Nuevo is still True, so a first save is reported
        ' and tracked as a new order.
        Me.Guardado(Me.Indice, Me.Nuevo)

        Me.Espera_Guardar(False)

        If Me.Nuevo Then AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)


        If Me.Nuevo Then
            Me.Nuevo = False
            ' Clearing the loaded flag after Nuevo becomes False makes the next ApplyStep(1)
            ' reload the saved row through the existing-order branch.
            Me.ObtenerFichas().BotonCargado(1) = False
            Me.BuildMenus()
        End If

        AppGlobals.DisposeTrackersNamed("_orden_t_")

        Me.MostrarGuardar(False)
        Me.ObtenerFichas().BotonModificando(1) = False
        ' A 1 in _mode closes the form after saving. Any other value keeps the form open and
        ' returns focus to it.
        If Me._mode = 1 Then
            Me.Close()
        Else
            AppGlobals.Functions.DarFoco(Me, False)
        End If

        Return MyBase.Guardar()
    End Function
End Class
