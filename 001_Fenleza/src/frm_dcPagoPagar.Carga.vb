' Prepares a data-entry form for a company document and configures its content tabs. Cargar sorts
' the owning object type, or failing that the document's own type, into one of two families,
' recording ftRemesa or ftPagoPagar as ParentKind and taking the matching sales or purchase
' decimal precision from the company data. Cargar stores the document type and client index that
' FichaClick later reads, so it must run before any tab is selected. FichaClick re-initialises the
' form for the chosen content index, sets save visibility, focus and filters for that index, and
' finally hands control to the base form.
Partial Public Class frm_dcPagoPagar
    Inherits Fenleza.frmDatos

    Friend WithEvents _customerBalance As ColumnSetupControl
    Friend WithEvents _contentPanel As System.Windows.Forms.Panel
    Friend WithEvents _labelInterest As System.Windows.Forms.Label
    Friend WithEvents _buttonCancel As System.Windows.Forms.Button
    Friend WithEvents _panelClient As System.Windows.Forms.Panel
    Friend WithEvents _clientCode As DrataLor.ocxCodigoCliente
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents _panelMethod As System.Windows.Forms.Panel
    Friend WithEvents _methodPanel As System.Windows.Forms.Panel
    Friend WithEvents _paymentMethod As DrataLor.ocxFormaPago
    Friend WithEvents _amountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _referenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _labelMethod As System.Windows.Forms.Label
    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonCatalog As System.Windows.Forms.Button
    Friend WithEvents _labelCatalog As System.Windows.Forms.Label
    Friend WithEvents _bottomPanel As System.Windows.Forms.Panel
    Friend WithEvents _leftPanel As System.Windows.Forms.Panel
    Friend WithEvents _fiscalCatalogA As DrataLor.ocxCatalogoFiscal
    Friend WithEvents _currencyLabel As System.Windows.Forms.Label
    Friend WithEvents _panelFiscalC As System.Windows.Forms.Panel
    Friend WithEvents _buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents _dueDateLabel As System.Windows.Forms.Label
    Friend WithEvents _fiscalCatalogB As DrataLor.ocxCatalogoFiscal
    Friend WithEvents _comboBoxFirst As System.Windows.Forms.ComboBox
    Friend WithEvents _bankComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _noteLabel As System.Windows.Forms.Label
    Friend WithEvents _issuerLabel As System.Windows.Forms.Label
    Friend WithEvents _accountLabel As System.Windows.Forms.Label

#Region " Variables Globales "

#End Region

#Region " Métodos Públicos "
    ''' <summary>
    ''' Calls the base load with every argument first, because Empresa and TipoObjetoPropietario,
    ''' which are read below, are not assigned in this method. Note that CustomerIndex receives the
    ''' previous-document index while _clientIndex receives the client index.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal mIndiceDocumentoAnterior As Long, ByVal mIndiceCliente As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, mIndiceDocumentoAnterior, mIndiceCliente, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        Me._objectType = mTipoDocumento
        Me.CustomerIndex = mIndiceDocumentoAnterior
        Me._clientIndex = mIndiceCliente
        ' Fills _datosEmpresa for the current company. It must come before the Select, which reads
        ' the sales and purchase decimal settings from it.
        Call AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)

        ' The owner type decides first. For example, an owner of ftFacturaProveedor gives
        ' ParentKind ftPagoPagar and the purchase decimals. An unlisted owner falls back to
        ' _objectType: an unlisted owner with a document of ftFacturaCliente gives ftRemesa and
        ' the sales decimals. If neither type matches, ParentKind and _decimalPlaces keep their
        ' earlier values.
        Select Case TipoObjetoPropietario
            Case DrataLor.Estructuras.dcTipoObjeto.ftRemesa, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranCliente, DrataLor.Estructuras.dcTipoObjeto.ftFacturaCliente, DrataLor.Estructuras.dcTipoObjeto.ftNotaCargo, DrataLor.Estructuras.dcTipoObjeto.ftPresupuestoVenta, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAnterior, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranAbono, DrataLor.Estructuras.dcTipoObjeto.ftFCTicketSimplificado, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbono, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbonoAnterior
                ParentKind = DrataLor.Estructuras.dcTipoObjeto.ftRemesa
                _decimalPlaces = _datosEmpresa.DecimalImportesVenta

            Case DrataLor.Estructuras.dcTipoObjeto.ftPagoPagar, DrataLor.Estructuras.dcTipoObjeto.ftFacturaProveedor, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbonoProveedor, DrataLor.Estructuras.dcTipoObjeto.ftNotaCargoProveedor, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranProveedor, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranAbonoProveedor, DrataLor.Estructuras.dcTipoObjeto.ftGasto
                ParentKind = DrataLor.Estructuras.dcTipoObjeto.ftPagoPagar
                _decimalPlaces = _datosEmpresa.DecimalImportesCompra

            Case Else
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.ftFacturaCliente, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbono, DrataLor.Estructuras.dcTipoObjeto.ftNotaCargo, DrataLor.Estructuras.dcTipoObjeto.ftPresupuestoVenta, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranCliente, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranAbono, DrataLor.Estructuras.dcTipoObjeto.ftFCTicketSimplificado, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAnterior, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbonoAnterior
                        ParentKind = DrataLor.Estructuras.dcTipoObjeto.ftRemesa
                        _decimalPlaces = _datosEmpresa.DecimalImportesVenta
                    Case DrataLor.Estructuras.dcTipoObjeto.ftFacturaProveedor, DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbonoProveedor, DrataLor.Estructuras.dcTipoObjeto.ftNotaCargoProveedor, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranProveedor, DrataLor.Estructuras.dcTipoObjeto.ftAlbaranAbonoProveedor, DrataLor.Estructuras.dcTipoObjeto.ftGasto
                        ParentKind = DrataLor.Estructuras.dcTipoObjeto.ftPagoPagar
                        _decimalPlaces = _datosEmpresa.DecimalImportesCompra
                End Select
        End Select

        ' The form is set up for content index 0. After that, the sidebar is built from the header
        ' panel, loading is finished, and the window title and the logo for the document type are
        ' set.
        Call InitializeForm(0)
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)
        Call TerminarCarga(False)
        TituloVentana()
        Call LogoTipoObjeto(Me._objectType, 1)

    End Sub

    ''' <summary>
    ''' Cargando is True from here until just before the base call, so all the per-tab setup happens
    ''' while the form reports itself as loading.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Dim mTipoEF As DrataLor.Estructuras.dcTipoObjeto

        Cargando = True
        ' Runs for every index; only indexes 1 to 3 get extra handling in the Select below.
        Call InitializeForm(IndiceContenido)
        Call HandleButtonAction(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                ' Each grid shows save only when GuardarVisible is True. Lch also requires Indice
                ' to be 0, and Lcf is additionally blocked for ftNotaCargo and
                ' ftNotaCargoProveedor documents.
                GetLch().MostrarGuardar(Me.GuardarVisible And Me.Indice = 0)
                GetLcd().MostrarGuardar(Me.GuardarVisible)
                GetLct().MostrarGuardar(Me.GuardarVisible)
                GetLcf().MostrarGuardar(Me.GuardarVisible And Me._objectType <> DrataLor.Estructuras.dcTipoObjeto.ftNotaCargo And Me._objectType <> DrataLor.Estructuras.dcTipoObjeto.ftNotaCargoProveedor)
                GetRatesGrid().MostrarGuardar(Me.GuardarVisible)

                ' Focus goes to Lcd while its IndiceConceptoDocumento is still 0; otherwise it
                ' moves to Lck.
                If GetLcd().IndiceConceptoDocumento = 0 Then
                    Call GetLcd().DarFoco(False)
                Else
                    AppGlobals.Functions.DarFoco(GetLck(), False)
                End If

            Case 2
                ' The extra button on Lcz is shown only while _buttonHidden is False. Focus is
                ' then given to Lcz in either case.
                If Me._buttonHidden = False Then
                    Call AppGlobals.Functions.BotonVisible(GetLcz().Boton, StringDecoder.GetString(-943589990), False, True)
                End If
                Call AppGlobals.Functions.DarFoco(GetLcz(), False)

            Case 3

                ' For the filter, a ftFacturaCliente document is mapped to ftFacturaAnterior and a
                ' ftFacturaAbono document to ftFacturaAbonoAnterior. _objectType is passed twice
                ' alongside the company, client index and Indice.
                If Me._objectType = DrataLor.Estructuras.dcTipoObjeto.ftFacturaCliente Then
                    mTipoEF = DrataLor.Estructuras.dcTipoObjeto.ftFacturaAnterior
                ElseIf Me._objectType = DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbono Then
                    mTipoEF = DrataLor.Estructuras.dcTipoObjeto.ftFacturaAbonoAnterior
                End If
                GetOperations().SetObjectFilters(Empresa, mTipoEF, Me._clientIndex, Me._objectType, Me.Indice, Me._objectType)
                GetOperations().FocusGrid()

        End Select

        Cargando = False

        ' The base handler runs last, after Cargando is reset. Because Cancelar is ByRef, the base
        ' handler can set it to cancel the click.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub
#End Region

End Class
