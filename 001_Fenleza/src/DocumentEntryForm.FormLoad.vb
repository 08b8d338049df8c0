' Loads a sales document form and keeps its controls in step with the document's type, state and
' payment form. Cargar runs the base load, stores the type, sub-type and agreed price id, and
' builds the title and header panel. When a customer index is given, it loads that customer. For
' new documents it checks that the product codes needed for commission and interest charges exist,
' and it disposes the form if any of these steps fails. FichaClick runs on each tab change and
' reloads the selected tab's content. RefreshButtonStates decides which controls are editable and
' which complement panels show.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Friend NotInheritable Class DocumentEntryForm
    '(201) Factura de cliente
    '(202) Nota de egreso 
    '(203) Cotización 
    '(204) Pedido de cliente 
    '(205) Remisión de cliente 
    '(219) Nota servicio técnico 
    '(210) Pedido de vendedor 
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Its save visibility in RefreshButtonStates follows the same rule as the fiscal catalog
    ''' control.
    ''' </summary>
    Friend WithEvents _catalogControl As DrataLor.ocxCatalogoFiscal
    Friend WithEvents _labelFiscal As System.Windows.Forms.Label
    Friend WithEvents _checkBoxFiscal As System.Windows.Forms.CheckBox

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal tipo As Long, _
                                ByVal moneda As Long, ByVal cliente As Long, ByVal padre As Long, ByVal tipoPadre As dcTipoObjeto, _
                                ByVal linea As clsLineaFlujoTrabajo)

        ' The base load runs first so Indice, Empresa and the child controls exist before the type
        ' fields, title and panels are set. Every path that disposes the form exits at once, so
        ' nothing later touches it.
        MyBase.Cargar(mIndice, mEmpresa, tipo, moneda, cliente, padre, tipoPadre, linea)
        _objectType = CType(tipo, dcTipoObjeto)
        ObjectSubType = CType(padre, dcTipoObjeto)
        AgreedPriceId = moneda
        ' Buttons are set up for tab 0 here, and FichaClick calls this again with the selected
        ' tab's index.
        ConfigureButtons(0)
        TerminarCarga(False)
        TituloVentana()
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 7)


        If cliente > 0 Then
            GetCustomerCodeControl().IndiceCliente = cliente
            ' If customer preparation fails, the load aborts and the client panel at the end is
            ' never filled.
            If PrepareClientData(True, "") = False Then
                Me.Dispose()
                Exit Sub
            Else
                AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, GetCustomerCodeControl().IndiceCliente, True, Empresa, 0)

            End If

        Else
            If GetCustomerCodeControl().IndiceCliente = 0 Then

            End If

        End If

        If Indice = 0 Then
            ' The commission and interest product checks apply only to a new document (Indice 0)
            ' that has a payment form and whose sub-type is 0 or cotChangarroConDevolucion.
            If (Me._objectSubType = 0 Or Me._objectSubType = dcSubTipoObjeto.cotChangarroConDevolucion) And GetPaymentFormControl().IndiceFormaPago > 0 Then


                ' A commission product is required when the payment form type is 2, the credit
                ' type is not 1 and the commission percentage is positive. For example, type 2,
                ' credit 0 and a 3 percent commission need CodigoComision to resolve to a nonzero
                ' product index.
                If GetPaymentFormControl().TipoFormaPago = 2 And GetPaymentFormControl().TipoCredito <> 1 And GetPaymentFormControl().PorcentajeComision > 0 Then
                    If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Me.Empresa, GetPaymentFormControl().CodigoComision) = 0 Then

                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 11, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Me.Dispose()
                        Exit Sub

                    End If
                End If

                ' An interest product is required for single-payment credit (TipoCredito 1) with a
                ' positive InteresUnPago. It is also required for payment form type 2 whose
                ' interest type is not 1. The message reference here is 26 rather than 11.
                If (GetPaymentFormControl().TipoCredito = 1 And GetPaymentFormControl().InteresUnPago > 0) Or (GetPaymentFormControl().TipoFormaPago = 2 And GetPaymentFormControl().TipoInteres <> 1) Then
                    If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Me.Empresa, GetPaymentFormControl().CodigoInteres) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 26, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Me.Dispose()
                        Exit Sub
                    End If
                End If
            End If

        End If

        ' This is reached only when no earlier check disposed the form. It fills a named child of
        ' the header panel with the loaded customer.
        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), _client)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando stays True while the tab's content is set up and is cleared before the base
        ' handler runs.
        Cargando = True
        ConfigureButtons(IndiceContenido)
        LoadDocument(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                ' Focus moves only while the form is active. Read-only documents focus the capture
                ' grid, unvalidated seller orders focus the second personnel control, and all
                ' others focus the customer code.
                If Activado Then
                    If Not GuardarVisible Then
                        GetCapturaControl().Select()
                    ElseIf _objectType = dcTipoObjeto.PedidoVendedor And Not IsValidated Then
                        GetSecondPersonalControl().DarFoco(False)
                    Else
                        GetCustomerCodeControl().DarFoco()
                    End If
                End If
                RefreshButtonStates()
            Case 3
                ' The concept account shows only when a payment form is set, and the balance is
                ' refreshed before it takes focus.
                If GetPaymentFormControl().IndiceFormaPago = 0 Then
                    GetConceptAccount().Hide()
                Else
                    GetConceptAccount().Show()
                    UpdatePaymentBalance()
                    AppGlobals.Functions.DarFoco(GetConceptAccount(), False)
                End If
            Case 4
                ' bytTipo defaults to 2. Remissions and technical service notes use 0. Other types
                ' with a payment form read it from the query's first row, so that query must
                ' return a row. A stored 0 becomes 2, which means only those two types pass 0.
                Dim bytTipo As Byte = 2
                Select Case _objectType
                    Case dcTipoObjeto.Remision, dcTipoObjeto.NotaServicioTecnico
                        bytTipo = 0
                    Case Else
                        If GetPaymentFormControl().IndiceFormaPago = 0 Then
                            bytTipo = 2
                        Else
                            Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943604266) & CStr(Indice) & StringDecoder.GetString(-943703518), True)
                                With dt.Rows(0)
                                    bytTipo = CByte(.Item(StringDecoder.GetString(-943714639)))
                                End With
                            End Using
                            If bytTipo = 0 Then
                                bytTipo = 2
                            End If
                        End If
                End Select
                GetRecordSource().Cargar(Empresa, Indice, _objectType, _datosEmpresa.DecimalImportesVenta, dcTipoObjeto.Pedido, False, bytTipo)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Controla el estado de habilitación de varios controles y el bloqueo de la edición de las partidas del detalle.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshButtonStates()
        ' With no customer the capture lines are set locked, and all later locking and
        ' line-selection logic waits for a customer.
        If GetCustomerCodeControl().IndiceCliente = 0 Then
            GetCapturaControl().Bloqueado(Not IsModifying) = True
        Else
            Dim blnCliente As Boolean = False
            ' blnCliente is True when there is no sub-type and the first line is missing or is
            ' neither product nor service, or when the sub-type is Devolucion. For example, a
            ' first line of type Servicio leaves it False.
            If ObjectSubType = dcTipoObjeto.Ninguno Then
                If GetCapturaControl().TotalLineas() > 0 AndAlso GetCapturaControl().Objeto(1) IsNot Nothing Then
                    Dim tpoProducto As dcTipoObjeto = CType(GetCapturaControl().Objeto(1), celPartida).TipoProducto
                    If tpoProducto <> dcTipoObjeto.Producto AndAlso tpoProducto <> dcTipoObjeto.Servicio Then
                        blnCliente = True
                    End If
                Else
                    blnCliente = True
                End If
            ElseIf ObjectSubType = dcTipoObjeto.Devolucion Then
                blnCliente = True
            End If

            Select Case Me._objectType
                Case dcTipoObjeto.FacturaCliente
                    ' Invoices stay editable only while save is visible and the workflow step is
                    ' open or in process. For every type, a present retention complement locks the
                    ' lines.
                    GetCapturaControl().Bloqueado(blnCliente And Not IsModifying) = Not (Me.GuardarVisible And (Me.LineaFlujoTrabajo.Estado = flEstadoPaso.Abierto Or Me.LineaFlujoTrabajo.Estado = flEstadoPaso.Proceso)) Or Not _retentionComplement Is Nothing

                Case Else
                    GetCapturaControl().Bloqueado(blnCliente And Not IsModifying) = Not Me.GuardarVisible Or Not _retentionComplement Is Nothing
            End Select

            ' While entering rather than modifying, the last line is selected so capture continues
            ' at the end.
            If Me.GuardarVisible And Not IsModifying Then
                GetCapturaControl().LineaSeleccionada = GetCapturaControl().TotalLineas()
            End If
        End If

        ' The currency is editable only while the grid is empty or holds a single line that
        ' validates as empty.
        Dim blnMostrarGuardar As Boolean = GuardarVisible And (GetCapturaControl().TotalLineas() = 0 Or (GetCapturaControl().TotalLineas() = 1 AndAlso GetCapturaControl().ValidarLinea(1, False) = celEstadoLinea.Vacia))
        GetCurrencyDisplayControl().MostrarGuardar(blnMostrarGuardar)

        GetDocumentFolioControl().MostrarGuardar(GuardarVisible And Indice < 1)

        ' And binds tighter than Or. So with save visible, the payment form is editable for a new
        ' document without an agreed price, or whenever no payment form is set.
        GetPaymentFormControl().MostrarGuardar(Me.GuardarVisible And (Nuevo And Me.AgreedPriceId = 0 Or GetPaymentFormControl().IndiceFormaPago = 0))
        GetPersonalControl().MostrarGuardar(GuardarVisible And Me._objectType <> dcTipoObjeto.PedidoVendedor)
        ' By the same precedence, these controls also stay editable for an unvalidated seller
        ' order even when save is hidden.
        GetSecondPersonalControl().MostrarGuardar(GuardarVisible Or Not IsValidated And Me._objectType = dcTipoObjeto.PedidoVendedor)
        GetClientCode().MostrarGuardar(GuardarVisible Or Not IsValidated And Me._objectType = dcTipoObjeto.PedidoVendedor, False)
        GetPersonalControl2().MostrarGuardar(False)
        GetDocumentConceptControl().MostrarGuardar(GuardarVisible)
        GetConceptDocument().MostrarGuardar(GuardarVisible)
        GetCustomerCodeControl().MostrarGuardar(Indice = 0 And GetCustomerCodeControl().IndiceCliente = 0, Me.GuardarVisible And Me._objectType <> dcTipoObjeto.PedidoVendedor Or GetCustomerCodeControl().IndiceCliente = 0)
        GetFiscalCatalog().MostrarGuardar(GuardarVisible And Nuevo And Me._objectType <> dcTipoObjeto.PedidoVendedor)
        _catalogControl.MostrarGuardar(GuardarVisible And Nuevo And Me._objectType <> dcTipoObjeto.PedidoVendedor)

        ' Before a fixed cutoff date, or for CFD folios, the complement is forced on. A CFDI folio
        ' counts only with payment type 1, which the fallback below gives anyway.
        If Now.Date < New Date(2018, 1, 1) Or GetDocumentFolioControl().TipoFolio = dcTipoFolio.CFD Or GetDocumentFolioControl().TipoFolio = dcTipoFolio.CFDI And GetPaymentFormControl().TipoFormaPago = 1 Then
            _hasComplement = True
        Else
            _hasComplement = GetPaymentFormControl().TipoFormaPago = 1
        End If

        ' Only invoices, egress notes and orders keep the complement flag. Factoraje and Empeno
        ' sub-types then clear both it and PaymentFormChanged.
        Select Case Me._objectType
            Case dcTipoObjeto.FacturaCliente, dcTipoObjeto.NotaEgreso, dcTipoObjeto.Pedido
            Case Else
                _hasComplement = False
        End Select

        Select Case SubTipoObjeto
            Case dcSubTipoObjeto.Factoraje, dcSubTipoObjeto.Empeno
                _hasComplement = False
                PaymentFormChanged = False
        End Select
        GetPanel14().Visible = _hasComplement

        ' MostrarNoAplica becomes True only before the cutoff date, and only for CFD folios,
        ' invoices or egress notes.
        If Now.Date < New Date(2018, 1, 1) Then
            If GetDocumentFolioControl().TipoFolio = dcTipoFolio.CFD Then
                GetConceptDocument().MostrarNoAplica = True
            ElseIf Me._objectType = dcTipoObjeto.FacturaCliente Or Me._objectType = dcTipoObjeto.NotaEgreso Then
                GetConceptDocument().MostrarNoAplica = True
            Else
                GetConceptDocument().MostrarNoAplica = False
            End If
        Else
            GetConceptDocument().MostrarNoAplica = False
        End If

        ' Panel 15 mirrors the complement flag only before the cutoff or for CFD folios. Otherwise
        ' it stays hidden even when panel 14 shows.
        If Now.Date < New Date(2018, 1, 1) Or GetDocumentFolioControl().TipoFolio = dcTipoFolio.CFD Then
            GetPanel15().Visible = _hasComplement
        Else
            GetPanel15().Visible = False
        End If
        ' Notes are writable when save is visible or for an unvalidated seller order.
        GetNotesTextBox().ReadOnly = Not (GuardarVisible Or Not IsValidated And Me._objectType = dcTipoObjeto.PedidoVendedor)

        ' For these four types, cnsImp is locked while saving unless mtoImp is
        ' PedirAlConsultarForma. Otherwise cnsImp is set to PedirAlConsultarForma, and each value
        ' is assigned only when it differs.
        Select Case Me._objectType
            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Remision, dcTipoObjeto.PedidoVendedor, dcTipoObjeto.NotaServicioTecnico
                If GuardarVisible Then
                    If GetCapturaControl().ColumnaEditable("cnsImp") <> celEditable.Bloqueado And GetCapturaControl().ColumnaEditable("mtoImp") <> celEditable.PedirAlConsultarForma Then
                        GetCapturaControl().ColumnaEditable("cnsImp") = celEditable.Bloqueado
                    End If
                Else
                    If GetCapturaControl().ColumnaEditable("cnsImp") <> celEditable.PedirAlConsultarForma Then
                        GetCapturaControl().ColumnaEditable("cnsImp") = celEditable.PedirAlConsultarForma
                    End If
                End If
        End Select


    End Sub
End Class
