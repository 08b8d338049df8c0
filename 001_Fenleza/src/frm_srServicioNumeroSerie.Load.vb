' Sets up and drives a form that works on a record tagged with the serial-number service object
' type. Cargar runs the base load first, then prepares the first button, shows the customer header
' and sets the window title. FichaClick answers each tab choice by index: it loads that tab's
' panel with the company, customer and record index, adding toolbar buttons when needed. Cargando
' is set while a panel loads and cleared before the base handler runs.
Imports DrataLor.Estructuras

Partial Class frm_srServicioNumeroSerie
    Inherits Fenleza.frmDatos

    Friend WithEvents _notesLabel As System.Windows.Forms.Label
    Friend WithEvents _notesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _mainPanel As System.Windows.Forms.Panel
    Public WithEvents capPartidas As objCaptura.Captura
    Friend WithEvents _signatureLabel As System.Windows.Forms.Label
    Friend WithEvents _actionToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _statusPanel As System.Windows.Forms.Panel
    Friend WithEvents _customerLabel2 As System.Windows.Forms.Label
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents _dateLabel2 As System.Windows.Forms.Label
    Friend WithEvents _quantityLabel2 As System.Windows.Forms.Label
    Friend WithEvents _buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents _codeLabel2 As System.Windows.Forms.Label
    Friend WithEvents _descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents _brandLabel As System.Windows.Forms.Label
    Friend WithEvents _modelLabel As System.Windows.Forms.Label
    Friend WithEvents _customerCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _changeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _changeLabel As System.Windows.Forms.Label
    Friend WithEvents _commandPanel As System.Windows.Forms.Panel
    Friend WithEvents _notesTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents _taxRateLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' The base Cargar runs first, so the shared form state is in place before controls are
    ''' prepared and the customer data is shown.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, mIndiceCliente As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        PrepareButton(0)
        TerminarCarga(False)
        _notesTextBox.CharacterCasing = CharacterCasing.Upper
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera, 4)
        ' A customer index of zero or less leaves the code control's own customer value unchanged.
        If mIndiceCliente > 0 Then
            GetCustomerCodeControl.IndiceCliente = mIndiceCliente
        End If
        ShowCustomerData()
        GetInputBox.CharacterCasing = CharacterCasing.Upper
        LogoTipoObjeto(dcTipoObjeto.ServicioNumeroSerie, 1)
        ShowSummaryMessage()
    End Sub

    ''' <summary>
    ''' Gets the selected customer's data, then fills the header panel control found by name. When
    ''' the control has no customer code, it puts a fixed text in the expiry label.
    ''' </summary>
    Private Sub ShowCustomerData()
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _selectedClient, GetCustomerCodeControl.IndiceCliente, False, Empresa, 0)
        AppGlobals.FillClientPanel(ObtenerPanelCabecera.Controls(StringDecoder.GetString(-943674371)), _selectedClient)
        If Not GetCustomerCodeControl.TieneCodigoCliente Then
            GetExpiryLabel.Text = StringDecoder.GetString(-943520538)
        End If
        ' The title joins the business name, the reference box text and the input box text with
        ' separators, using whatever those boxes hold at call time.
        Me.TituloVentana(_selectedClient.RazonSocial & StringDecoder.GetString(-943680817) & GetReferenceBox.Text & StringDecoder.GetString(-943707007) & GetInputBox.Text)
    End Sub

    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando stays True for the whole panel load below and is set back to False only before
        ' the base FichaClick runs.
        Cargando = True
        PrepareButton(IndiceContenido)
        LoadButton(IndiceContenido)
        ' Indexes outside 1 to 8, such as 0, only prepare and load the button and then call the
        ' base handler.
        Select Case IndiceContenido
            Case 1
                GetCustomerCodeControl.DarFoco()
            Case 2
                GetProfile.Iniciar(Empresa, GetCustomerCodeControl.IndiceCliente, Indice, dcTipoObjeto.Perfil, dcTipoObjeto.ServicioNumeroSerie)
                GetProfile.Actualizar(True)
            Case 3
                GetAvailableScheduleControl.Cargar(Indice)
                GetAvailableScheduleControl.DarFoco()
            Case 4
                GetInfoProvider.SetContext(Empresa, GetCustomerCodeControl.IndiceCliente, 0, dcTipoObjeto.ServicioNumeroSerie, Indice)
                GetInfoProvider.SetFocusToGrid()
            Case 5
                LoadGridRows()
                AppGlobals.Functions.DarFoco(GetDetailGrid, False)
            Case 6
                ' The document label is made from the reference text, a separator and the input
                ' text, the same join the window title uses.
                GetDataSource.LoadDocument(Empresa, Indice, 0, 0, GetReferenceBox.Text & StringDecoder.GetString(-943680817) & GetInputBox.Text, dcTipoObjeto.ServicioNumeroSerie)
                GetDataSource.FocusGrid()
            Case 7
                GetValueSource.SetObjectFilters(Empresa, dcTipoObjeto.Documento, Indice, dcTipoObjeto.ServicioNumeroSerie, 0, dcTipoObjeto.Ninguno)
                ' The ContainsKey guard keeps the separator and button from being added again on
                ' later clicks. Both are added only when linked documents exist and the permission
                ' check passes.
                If Not _actionToolStrip.Items.ContainsKey(StringDecoder.GetString(-943519998)) And HasLinkedDocuments Then
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943519982), Empresa) Then
                        AppGlobals.AddToolStripSeparator(_actionToolStrip, StringDecoder.GetString(-943519998), String.Empty)
                        AppGlobals.AddToolStripButton(Nombre, _actionToolStrip, StringDecoder.GetString(-943519934), 1, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    End If
                    ' This runs only when HasLinkedDocuments is True, so the panel is made visible
                    ' even when the permission check failed.
                    _mainPanel.Visible = HasLinkedDocuments
                End If
                ' A second, separate guard adds another separator and button once. It checks the
                ' button's key and needs no permission.
                If Not _actionToolStrip.Items.ContainsKey(StringDecoder.GetString(-943519913)) And HasLinkedDocuments Then
                    AppGlobals.AddToolStripSeparator(_actionToolStrip, StringDecoder.GetString(-943519876), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, _actionToolStrip, StringDecoder.GetString(-943519913), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                End If
                GetValueSource.FocusGrid()
                ' Partidas are loaded after the value grid has its filters and focus.
                CargarPartidas()
            Case 8
                GetValidationSource.SetContext(Empresa, Indice, GetCustomerCodeControl.IndiceCliente, dcTipoObjeto.ServicioNumeroSerie)
                GetValidationSource.FocusGrid()
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
        ' The reference box is made read-only again after every tab click, including after the
        ' base handler has run.
        GetReferenceBox.ReadOnly = True
    End Sub

End Class
