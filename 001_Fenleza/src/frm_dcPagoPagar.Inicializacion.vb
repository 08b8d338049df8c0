' Prepares the payment form when it is first shown, shaping its tabs, child controls, toolbar and
' panels around the payment kind in _objectType and the parent kind, which is either client or
' supplier. Index 0 does the full setup. It empties the tax collection, registers tab buttons,
' starts each child control with the shared connection and company, and wires their events to the
' form's handlers. It then builds the toolbar from permissions and fills one tax row for each tax
' loaded. Any other index only marks that tab as prepared, so a repeat call for it returns at
' once.
Imports DrataLor.Estructuras

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

    Private Sub InitializeForm(ByVal indiceBoton As Long)
        ' Index 0 takes the whole setup path. Every other index takes the short Else branch at the
        ' end, which only records that the tab was prepared.
        If indiceBoton = 0 Then
            ' A new empty Collection replaces _taxes on each full run. CargarImpuestos fills it
            ' further down, so entries from an earlier run cannot mix with the new ones.
            _taxes = New Collection
            ObtenerPanelCabecera().Height = 65
            Call BotonGeneral()
            ' Tab buttons are added only while the tab set is empty, so a second run does not
            ' duplicate them. Each addition follows the same pattern: read the Fichas object, add
            ' to it, then store it back with EstablecerFichas.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim fichas As objFichas.Fichas = ObtenerFichas()
                Call AppGlobals.AddToolStripButtonFor(Me.Nombre, fichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichas)
                Call AgregarMenuConfig(StringTable.GetString(-943674868), 1)
                ' A second tab is added only for an existing record (Nuevo is False) whose kind is
                ' not excluded here or in the global and payroll Case list below.
                If Nuevo = False And _objectType <> dcTipoObjeto.PagoGlobalRetencion And _objectType <> dcTipoObjeto.PagoGlobalISR Then
                    Select Case _objectType
                        Case dcTipoObjeto.PagoGlobalRetencion, dcTipoObjeto.PagoGlobalIva, dcTipoObjeto.PagoGlobalSegunConceptoIva, _
                            dcTipoObjeto.GlobalReceptorNomina, dcTipoObjeto.GlobalNominaReceptorGravable, dcTipoObjeto.PagoGlobalISR
                        Case Else
                            fichas = ObtenerFichas()
                            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, fichas, StringTable.GetString(-943604721), 4, StringTable.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)
                            EstablecerFichas(fichas)
                            Call AgregarMenuConfig(StringTable.GetString(-943604721), 4)
                    End Select
                End If
            End If
            ' The window title is the localized reference text for this object type, with a fixed
            ' suffix appended.
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943672299), StringTable.GetString(-943672299), CInt(Me._objectType), String.Empty) & StringTable.GetString(-943711179)
            Call Me.MostrarGuardar(False)
            ' Every Iniciar call gets the shared connection, application info and company. Lcf
            ' also gets the company's decimal setting for exchange rates.
            Me.GetLcf().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, _datosEmpresa.DecimalTipoCambio, True, True)
            Me.GetLch().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, Me._objectType)
            Me.GetPaymentMethodControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, Me.TipoObjetoPropietario, LicenseManager.CurrentUser.IndicesGrupoTrabajo)
            Me.GetExchangeRateControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.TipoCambio, True, False)
            Me.GetFirstTaxCatalogControl().Iniciar(AppGlobals.Connection, StringTable.GetString(-943693350))
            Me.GetSecondTaxCatalogControl().Iniciar(AppGlobals.Connection, StringTable.GetString(-943693368))
            Select Case Me._objectType
                Case dcTipoObjeto.PagoGlobal
                    ' For PagoGlobal the concept type depends on the server's clock. Before
                    ' FechaReforma2012 the Emision concepts load; from that moment on,
                    ' PagogGlobalRecepcion concepts load.
                    If AppGlobals.Variables.FechaReforma2012 > AppGlobals.Connection.HoraServidor() Then
                        Me.GetLcd().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.PagoGlobal, 0, dcTipoConcepto.Emision, 0)
                    Else
                        Me.GetLcd().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.PagoGlobal, 0, dcTipoConcepto.PagogGlobalRecepcion, 0)
                    End If
                ' Both expense-payable kinds load Lcd with the PagoGlobal object type, not with
                ' their own.
                Case dcTipoObjeto.GastoPagar, dcTipoObjeto.PagoRegistroGastosPagar
                    Me.GetLcd().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.PagoGlobal, 0, dcTipoConcepto.Emision, 0)
                Case dcTipoObjeto.PagoGlobalSegunConcepto, dcTipoObjeto.GastoPagarSegunCorcepto
                    Me.GetLcd().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.PagoGlobalSegunConcepto, 0, dcTipoConcepto.Emision, 0)
                Case dcTipoObjeto.Gasto
                    Me.GetLcd().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.Gasto, 0, dcTipoConcepto.Emision, 0)
                Case dcTipoObjeto.GastoSegunConcepto
                    Me.GetLcd().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.GastoSegunConcepto, 0, dcTipoConcepto.Emision, 0)
                ' Global retention and ISR payments load GastoSegunConcepto concepts, but with the
                ' reception concept type.
                Case dcTipoObjeto.PagoGlobalRetencion, dcTipoObjeto.PagoGlobalISR
                    Me.GetLcd().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.GastoSegunConcepto, 0, dcTipoConcepto.PagogGlobalRecepcion, 0)
                ' The VAT and payroll global kinds do not start Lcd at all. Instead they hide Lcv,
                ' the payments control and Ldc.
                Case dcTipoObjeto.PagoGlobalIva, dcTipoObjeto.PagoGlobalSegunConceptoIva, dcTipoObjeto.GlobalReceptorNomina, dcTipoObjeto.GlobalNominaReceptorGravable
                    Me.GetLcv().Visible = False
                    Me.GetPaymentsControl().Visible = False
                    Me.GetLdc().Visible = False
            End Select
            Me.GetButtonPanel().Hide()
            ' Lct is started for every kind, always with the form's own object type.
            Me.GetLct().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, Me._objectType, 1, dcTipoConcepto.Emision, 0)

            ' Lcs stays visible only for PagoGlobal, PagoGlobalSegunConcepto, GastoPagar and
            ' PagoRegistroGastosPagar. The two expense-payable kinds among these also swap the
            ' right panel for the button panel that was hidden just above.
            If Me._objectType <> dcTipoObjeto.PagoGlobal And Me._objectType <> dcTipoObjeto.PagoGlobalSegunConcepto And _
                Me._objectType <> dcTipoObjeto.GastoPagar And Me._objectType <> dcTipoObjeto.PagoRegistroGastosPagar Then
                GetLcs().Hide()
            Else
                If Me._objectType = dcTipoObjeto.GastoPagar Or Me._objectType = dcTipoObjeto.PagoRegistroGastosPagar Then
                    GetRightPanel().Hide()
                    GetButtonPanel().Show()
                End If
            End If

            Me.accBoton.Tag = String.Empty
            ' An edit in any listed child control goes to HandleButtonClick. The three buttons
            ' share OnToolbarButtonClick, and leaving either amount field runs OnAmountLeave.
            AddHandler Me.GetLch().Modificado, AddressOf HandleButtonClick
            AddHandler Me.GetLcd().Modificado, AddressOf HandleButtonClick
            AddHandler Me.GetLct().Modificado, AddressOf HandleButtonClick
            AddHandler Me.GetLcf().Modificado, AddressOf HandleButtonClick
            AddHandler Me.GetLco().Modificado, AddressOf HandleButtonClick
            AddHandler Me.GetTaxCatalogControl().Modificado, AddressOf HandleButtonClick
            AddHandler Me.GetSecondTaxCatalogControl().Modificado, AddressOf HandleButtonClick
            AddHandler Me.GetLdb().Click, AddressOf OnToolbarButtonClick
            AddHandler Me.GetConfirmButton().Click, AddressOf OnToolbarButtonClick
            AddHandler Me.GetCancelButton().Click, AddressOf OnToolbarButtonClick
            AddHandler Me.GetLck().Leave, AddressOf OnAmountLeave
            AddHandler Me.GetAmountTextBox().Leave, AddressOf OnAmountLeave

            ' The toolbar is changed through a copy: each step reads it with GetLda, adds an item,
            ' and writes it back with SetLda before the next step reads it again.
            Dim mrgHerramientas As ToolStrip

            Select Case Me._objectType
                Case dcTipoObjeto.Gasto, dcTipoObjeto.GastoSegunConcepto
                    mrgHerramientas = Me.GetLda()
                    Call AppGlobals.AddToolStripSeparator(mrgHerramientas, StringTable.GetString(-943589981), String.Empty)
                    Me.SetLda(mrgHerramientas)
                    ' Under a client parent, each of the two buttons needs its own permission.
                    ' Under a supplier parent, one permission adds both buttons.
                    Select Case Me.ParentKind
                        Case dcTipoObjeto.Cliente
                            If LicenseManager.HasPermission(StringTable.GetString(-943596946), Me.Empresa) = True Then
                                mrgHerramientas = Me.GetLda()
                                Call AppGlobals.AddToolStripButton(Me.Nombre, mrgHerramientas, StringTable.GetString(-943604574), 22, StringTable.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                Me.SetLda(mrgHerramientas)
                            End If
                            If LicenseManager.HasPermission(StringTable.GetString(-943596939), Me.Empresa) = True Then
                                mrgHerramientas = Me.GetLda()
                                Call AppGlobals.AddToolStripButton(Me.Nombre, mrgHerramientas, StringTable.GetString(-943597125), 24, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                Me.SetLda(mrgHerramientas)
                            End If
                        Case dcTipoObjeto.Proveedor
                            If LicenseManager.HasPermission(StringTable.GetString(-943604596), Me.Empresa) = True Then
                                mrgHerramientas = Me.GetLda()
                                Call AppGlobals.AddToolStripButton(Me.Nombre, mrgHerramientas, StringTable.GetString(-943604574), 22, StringTable.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                Me.SetLda(mrgHerramientas)
                                mrgHerramientas = Me.GetLda()
                                Call AppGlobals.AddToolStripButton(Me.Nombre, mrgHerramientas, StringTable.GetString(-943597125), 24, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                Me.SetLda(mrgHerramientas)
                            End If
                    End Select

                ' Payment kinds get one button (image 28), guarded by the same client or supplier
                ' permission used for expenses.
                Case dcTipoObjeto.PagoGlobal, dcTipoObjeto.PagoGlobalSegunConcepto, dcTipoObjeto.GastoPagar, dcTipoObjeto.GastoPagarSegunCorcepto
                    mrgHerramientas = Me.GetLda()
                    Call AppGlobals.AddToolStripSeparator(mrgHerramientas, StringTable.GetString(-943589981), String.Empty)
                    Me.SetLda(mrgHerramientas)
                    Select Case Me.ParentKind
                        Case dcTipoObjeto.Cliente
                            If LicenseManager.HasPermission(StringTable.GetString(-943596946), Me.Empresa) = True Then
                                mrgHerramientas = Me.GetLda()
                                Call AppGlobals.AddToolStripButton(Me.Nombre, mrgHerramientas, StringTable.GetString(-943604592), 28, StringTable.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                Me.SetLda(mrgHerramientas)
                            End If
                        Case dcTipoObjeto.Proveedor
                            If LicenseManager.HasPermission(StringTable.GetString(-943604596), Me.Empresa) = True Then
                                mrgHerramientas = Me.GetLda()
                                Call AppGlobals.AddToolStripButton(Me.Nombre, mrgHerramientas, StringTable.GetString(-943604592), 28, StringTable.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                Me.SetLda(mrgHerramientas)
                            End If
                    End Select
            End Select

            ' Loads the rate taxes into _taxes for this company, client index and parent kind. The
            ' client's RFC and the company's RFC are passed so the connection can pick the taxes
            ' that apply.
            Call AppGlobals.Connection.CargarImpuestos(Me._taxes, Me.Empresa, imImpuestos.Tasa, Me._clientIndex, Me.ParentKind, Me._client.RFC, _datosEmpresa.RFC, False)
            Dim impuesto As celImpuesto

            ' Each tax is matched to the controls in Ldc by its Numero. A tax with Numero 2 uses
            ' the container and inner controls whose names end in "2". The loop sets the label to
            ' the tax name, shows the container, adds a zero-valued entry to the combo and sets a
            ' default text. Ldc must therefore hold a named container for every Numero the load
            ' can return.
            For Each impuesto In Me._taxes
                Me.GetLdc().Controls(StringTable.GetString(-943589968) & CStr(impuesto.Numero)).Controls(StringTable.GetString(-943589938) & CStr(impuesto.Numero)).Text = impuesto.Nombre
                Me.GetLdc().Controls(StringTable.GetString(-943589968) & CStr(impuesto.Numero)).Show()
                CType(Me.GetLdc().Controls(StringTable.GetString(-943589968) & CStr(impuesto.Numero)).Controls(StringTable.GetString(-943589921) & CStr(impuesto.Numero)), ComboBox).Items.Add(New celValores(0, StringTable.GetString(-943589908), StringTable.GetString(-943711661), StringTable.GetString(-943711661), String.Empty, String.Empty, String.Empty, String.Empty))
                Me.GetLdc().Controls(StringTable.GetString(-943589968) & CStr(impuesto.Numero)).Controls(StringTable.GetString(-943589891) & CStr(impuesto.Numero)).Text = StringTable.GetString(-943589908)
            Next

            ' habilitarOpcion becomes True for five kinds only. It is passed as the last
            ' BuildToolbar argument in every branch below.
            Dim habilitarOpcion As Boolean = False
            Select Case _objectType
                Case dcTipoObjeto.GastoPagar, dcTipoObjeto.PagoGlobal, dcTipoObjeto.PagoGlobalRetencion, dcTipoObjeto.PagoRegistroGastosPagar, _
                   dcTipoObjeto.PagoGlobalISR
                    habilitarOpcion = True
            End Select

            Dim manejador As EventHandler
            Select Case Me._objectType
                ' For these kinds, BuildToolbar receives two permission results. The extra button
                ' (image 46, group 3) is added only when both the second permission and a further
                ' one are granted.
                Case dcTipoObjeto.GastoPagar, dcTipoObjeto.PagoAnticipoPagar, dcTipoObjeto.PagoGlobalRetencion, dcTipoObjeto.PagoGlobalISR
                    manejador = AddressOf Me.BarraBotonClick
                    Call AppGlobals.BuildToolbar(Me.GetLda(), False, LicenseManager.HasPermission(StringTable.GetString(-943590390), Me.Empresa), False, LicenseManager.HasPermission(StringTable.GetString(-943590378), Me.Empresa), False, True, False, True, manejador, True, habilitarOpcion)
                    If LicenseManager.HasPermission(StringTable.GetString(-943590378), Me.Empresa) Then
                        If LicenseManager.HasPermission(StringTable.GetString(-943590351), Me.Empresa) Then
                            mrgHerramientas = Me.GetLda()
                            Call AppGlobals.AddToolStripButton(String.Empty, mrgHerramientas, StringTable.GetString(-943590309), 46, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943681953), 3)
                            Me.SetLda(mrgHerramientas)
                        End If
                    End If
                ' Same layout as the branch above, except that the first permission passed to
                ' BuildToolbar is checked with a different key.
                Case dcTipoObjeto.PagoRegistroGastosPagar
                    manejador = AddressOf Me.BarraBotonClick
                    Call AppGlobals.BuildToolbar(Me.GetLda(), False, LicenseManager.HasPermission(StringTable.GetString(-943590294), Me.Empresa), False, LicenseManager.HasPermission(StringTable.GetString(-943590378), Me.Empresa), False, True, False, True, manejador, True, habilitarOpcion)
                    If LicenseManager.HasPermission(StringTable.GetString(-943590378), Me.Empresa) Then
                        If LicenseManager.HasPermission(StringTable.GetString(-943590351), Me.Empresa) Then
                            mrgHerramientas = Me.GetLda()
                            Call AppGlobals.AddToolStripButton(String.Empty, mrgHerramientas, StringTable.GetString(-943590309), 46, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943681953), 3)
                            Me.SetLda(mrgHerramientas)
                        End If
                    End If
                ' Gasto and PagoGlobal add a separator and a button (image 17) before calling
                ' BuildToolbar. Their flags are fixed rather than permission-based.
                Case dcTipoObjeto.Gasto, dcTipoObjeto.PagoGlobal
                    mrgHerramientas = Me.GetLda()
                    Call AppGlobals.AddToolStripSeparator(mrgHerramientas, StringTable.GetString(-943642187), String.Empty)
                    Me.SetLda(mrgHerramientas)
                    mrgHerramientas = Me.GetLda()
                    Call AppGlobals.AddToolStripButton(String.Empty, mrgHerramientas, StringTable.GetString(-943711057), 17, StringTable.GetString(-943711057), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.SetLda(mrgHerramientas)
                    manejador = AddressOf Me.BarraBotonClick
                    Call AppGlobals.BuildToolbar(Me.GetLda(), True, False, True, False, False, True, False, True, manejador, True, habilitarOpcion)
                ' The concept-based payable and advance kinds get a toolbar with fixed flags and
                ' no permission checks.
                Case dcTipoObjeto.GastoPagarSegunCorcepto, dcTipoObjeto.PagoAnticipoPagarSegunCorcepto
                    manejador = AddressOf Me.BarraBotonClick
                    Call AppGlobals.BuildToolbar(Me.GetLda(), False, True, False, False, False, True, False, True, manejador, True, habilitarOpcion)
                ' PagoGlobalSegunConcepto gets a toolbar with every leading flag False except the
                ' eighth.
                Case dcTipoObjeto.PagoGlobalSegunConcepto
                    manejador = AddressOf Me.BarraBotonClick
                    Call AppGlobals.BuildToolbar(Me.GetLda(), False, False, False, False, False, False, False, True, manejador, True, habilitarOpcion)
            End Select

            ' The payment-method panel is shown only for the listed kinds and hidden for all
            ' others.
            Select Case Me._objectType
                Case dcTipoObjeto.PagoGlobal, dcTipoObjeto.GastoPagar, dcTipoObjeto.PagoGlobalIva, dcTipoObjeto.PagoGlobalSegunConceptoIva, _
                   dcTipoObjeto.GlobalReceptorNomina, dcTipoObjeto.GlobalNominaReceptorGravable, dcTipoObjeto.PagoRegistroGastosPagar
                    Me.GetMethodPanel().Show()
                Case Else
                    Me.GetMethodPanel().Hide()
            End Select

            ' Ldc and Lcw are alternatives: one is shown and the other hidden. Kinds missing from
            ' both Cases keep their earlier state. For example, the VAT and payroll kinds keep Ldc
            ' hidden from the concept Select above.
            Select Case Me._objectType
                Case dcTipoObjeto.GastoPagar, dcTipoObjeto.PagoAnticipoPagar, dcTipoObjeto.GastoPagarSegunCorcepto, dcTipoObjeto.PagoAnticipoPagarSegunCorcepto
                    Me.GetLdc().Show()
                    Me.GetLcw().Hide()
                Case dcTipoObjeto.PagoGlobal, dcTipoObjeto.PagoGlobalSegunConcepto, dcTipoObjeto.Gasto, dcTipoObjeto.GastoSegunConcepto, _
                   dcTipoObjeto.PagoGlobalRetencion, dcTipoObjeto.PagoRegistroGastosPagar, dcTipoObjeto.PagoGlobalISR
                    Me.GetLdc().Hide()
                    Me.GetLcw().Show()
            End Select

            ' Only a client parent passes a permission result to the invoice control. A supplier
            ' parent always passes False. Any other parent kind leaves the control unstarted.
            Select Case Me.ParentKind
                Case dcTipoObjeto.Cliente
                    Me.GetInvoiceControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, Me.ParentKind, False, LicenseManager.HasPermission(StringTable.GetString(-943642999), Me.Empresa))
                Case dcTipoObjeto.Proveedor
                    Me.GetInvoiceControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, Me.ParentKind, False, False)
            End Select

            ' The left panel is visible only for GastoPagar, PagoAnticipoPagar and
            ' PagoRegistroGastosPagar.
            Select Case Me._objectType
                Case dcTipoObjeto.GastoPagar, dcTipoObjeto.PagoAnticipoPagar, dcTipoObjeto.PagoRegistroGastosPagar
                    Me.GetLeftPanel().Visible = True
                Case Else
                    Me.GetLeftPanel().Visible = False
            End Select

            ' The reference box and its label are shown only for PagoGlobal and
            ' PagoGlobalRetencion.
            Me.GetReferenceTextBox().Visible = Me._objectType = dcTipoObjeto.PagoGlobal Or Me._objectType = dcTipoObjeto.PagoGlobalRetencion
            Me.GetReferenceLabel().Visible = Me._objectType = dcTipoObjeto.PagoGlobal Or Me._objectType = dcTipoObjeto.PagoGlobalRetencion
            ' Under a supplier parent, the date label gets localized reference text; otherwise it
            ' keeps its designer text.
            If Me.ParentKind = dcTipoObjeto.Proveedor Then
                Me.GetDateLabel().Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943679879), 7, String.Empty)
            End If
        Else
            ' For a tab other than 0, the first call sets BotonPreparado and every later call
            ' exits here. Beyond that flag, no tab-specific setup happens in this method.
            If ObtenerFichas().BotonPreparado(indiceBoton) = True Then Exit Sub

            ObtenerFichas().BotonPreparado(indiceBoton) = True
        End If
    End Sub
End Class
