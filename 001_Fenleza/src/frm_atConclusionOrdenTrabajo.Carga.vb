' Loads a tabbed form for one document tied to a client, and prepares each tab only when it is
' first opened. Cargar runs the base load, stores the document and client indices, does the
' general setup through InitializeToolbars(0), then fills the client header panel. FichaClick
' handles tab switches: with Cargando raised it prepares the tab once, restores its state, then
' sets save state and focus for tab 1, or filters one of three detail grids for tabs 2 to 4, and
' finally passes control to the base handler. InitializeToolbars with 0 builds the toolbar, tab
' strip, selectors and optional combo lists; with a tab index it does that tab's one-time setup.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

    ''' <summary>
    ''' Declared WithEvents so handlers can attach to them. TertiaryDetailGrid, SecondaryDetailGrid
    ''' and PrimaryDetailGrid back tabs 2, 3 and 4 respectively.
    ''' </summary>
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ConclusionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConclusionEditor As DateDisplay
    Friend WithEvents SecondaryPanel As System.Windows.Forms.Panel
    Friend WithEvents PrimaryDetailGrid As ColumnSetupControl
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondaryDetailGrid As ColumnSetupControl
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents TertiaryDetailGrid As ColumnSetupControl
    Friend WithEvents TotalsPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PriorityCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SeriesCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' The base load runs first. DocumentIndex and ClientId are then stored before general setup
    ''' and the client lookup, and that lookup reads ClientId. Tab 1 is marked as the selected tab
    ''' button. The client record loaded into _client is shown in the header control that is found
    ''' by key.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mIndiceOrdenTrabajo As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)

        MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, mIndiceOrdenTrabajo, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        DocumentIndex = mIndiceOrdenTrabajo
        ClientId = mIndiceCliente
        InitializeToolbars(0)
        TerminarCarga(False)

        AppGlobals.BuildSidebarPanel(Me.PanelCabecera, 3)
        Me.Fichas.BotonSeleccionado(False, False) = 1
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, ClientId, False, Empresa, 0)
        AppGlobals.FillClientPanel(Me.PanelCabecera.Controls(StringTable.GetString(-943674371)), _client)

        ' The header is still filled in this case, but it is hidden. InitializeToolbars applies
        ' the same owner-type test to leave out two toolbar buttons.
        If TipoObjetoPropietario = dcTipoObjeto.OrdenTrabajo Then
            Me.PanelCabecera.Hide()
        End If

        OcultarConfig()
        TituloVentana()

    End Sub

    ''' <summary>
    ''' Cargando stays True while the tab is prepared and its focus or filters are set. It is reset
    ''' before MyBase.FichaClick runs, so the base handler sees loading as finished.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Cargando = True
        ' Passing a non-zero index reaches the per-tab branch of InitializeToolbars, which runs
        ' only once per tab because of the BotonPreparado flag.
        InitializeToolbars(IndiceContenido)
        LoadFormState(IndiceContenido)

        Select Case IndiceContenido

            Case 1
                UpdateSaveState()
                ' Focus moves only when the form is activated. A new record with no staff chosen
                ' (IndicePersonal = 0) focuses the personnel selector. Otherwise DarFoco is called
                ' on Button01, TextBox04 and TextBox05 in that order. An existing record focuses
                ' ConclusionTextBox.
                If Activado Then
                    If Nuevo Then
                        If GetPersonal().IndicePersonal = 0 Then
                            GetPersonal().DarFoco(False)
                        Else
                            AppGlobals.Functions.DarFoco(Me.Button01, False)
                            AppGlobals.Functions.DarFoco(Me.TextBox04, False)
                            AppGlobals.Functions.DarFoco(Me.TextBox05, False)
                        End If
                    Else
                        AppGlobals.Functions.DarFoco(Me.ConclusionTextBox, False)
                    End If
                End If

            Case 2
                ' Tabs 2, 3 and 4 each filter their own grid with a different code (201, 202, 211)
                ' and the same company, owner type and DocumentIndex. The client comes from
                ' _workflowLine.IndiceCliente rather than ClientId.
                Me.TertiaryDetailGrid.SetObjectFilters(Empresa, 201, Me._workflowLine.IndiceCliente, Estructuras.dcTipoObjeto.OrdenTrabajo, DocumentIndex, Estructuras.dcTipoObjeto.OrdenTrabajo)
                Me.TertiaryDetailGrid.FocusGrid()

            Case 3
                Me.SecondaryDetailGrid.SetObjectFilters(Empresa, 202, Me._workflowLine.IndiceCliente, Estructuras.dcTipoObjeto.OrdenTrabajo, DocumentIndex, Estructuras.dcTipoObjeto.OrdenTrabajo)
                Me.SecondaryDetailGrid.FocusGrid()

            Case 4
                PrimaryDetailGrid.SetObjectFilters(Empresa, 211, Me._workflowLine.IndiceCliente, Estructuras.dcTipoObjeto.OrdenTrabajo, DocumentIndex, Estructuras.dcTipoObjeto.OrdenTrabajo)
                PrimaryDetailGrid.FocusGrid()

        End Select
        Cargando = False
        ' The base handler runs last, after this tab's setup is complete.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    Private Sub UpdateSaveState()
        ' Not binds tighter than And, so this reads (Not GuardarVisible) And (tag > 0). For
        ' example, with saving hidden and Button01.Tag "5", the grid is locked. And does not
        ' short-circuit, so the tag must convert to Long even when saving is visible.
        Me.Captura.Bloqueado = Not Me.GuardarVisible And CLng(Me.Button01.Tag) > 0
        ' When saving is allowed, the last line is selected; with 3 lines, LineaSeleccionada
        ' becomes 3.
        If Me.GuardarVisible And Me.Captura.TotalLineas > 0 Then
            Me.Captura.LineaSeleccionada = Me.Captura.TotalLineas
        End If
        ' The folio save control appears only for a record that has no index yet (Indice = 0). The
        ' three time selectors follow GuardarVisible alone.
        Me.FolioDocumento.MostrarGuardar(Me.GuardarVisible And Indice = 0)
        Me.SeleccionarHora03.MostrarGuardar(Me.GuardarVisible)
        Me.SeleccionarHora02.MostrarGuardar(Me.GuardarVisible)
        Me.SeleccionarHora01.MostrarGuardar(Me.GuardarVisible)
    End Sub

    ''' <summary>
    ''' Index 0 does the general setup and may run more than once. A tab index does per-tab setup
    ''' once, guarded by Fichas.BotonPreparado.
    ''' </summary>
    Private Sub InitializeToolbars(ByVal IndiceContenido As Long)

        If IndiceContenido = 0 Then
            BotonGeneral()
            Dim borrar As Boolean = False

            ' The key check makes this block add its buttons only on the first pass. On later
            ' passes borrar stays False when it is handed to BuildToolbar.
            If Not Me.ToolStrip.Items.ContainsKey(StringTable.GetString(-943663910)) Then
                AppGlobals.AddToolStripSeparator(Me.ToolStrip, StringTable.GetString(-943671815), "")
                AppGlobals.AddToolStripButton("", Me.ToolStrip, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), "", 0, AddressOf BarraBotonClick, "", 1)

                ' The delete option is enabled only if the licence grants this permission for the
                ' current company.
                If LicenseManager.HasPermission(StringTable.GetString(-943639487), Empresa) Then
                    borrar = True
                End If

                ' These two buttons are left out when the owner object type is OrdenTrabajo,
                ' matching the header hiding in Cargar.
                If TipoObjetoPropietario <> dcTipoObjeto.OrdenTrabajo Then
                    AppGlobals.AddToolStripSeparator(Me.ToolStrip, StringTable.GetString(-943639449), "")
                    AppGlobals.AddToolStripButton(Me.Nombre, Me.ToolStrip, StringTable.GetString(-943663224), 2, StringTable.GetString(-943671854), "", 0, AddressOf BarraBotonClick, "", 1)
                    AppGlobals.AddToolStripButton(Me.Nombre, Me.ToolStrip, StringTable.GetString(-943639440), 5, StringTable.GetString(-943671854), "", 0, AddressOf BarraBotonClick, "", 1)
                End If
            End If

            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943661079), 3, "") & StringTable.GetString(-943711179)

            ' The tab button and its config-menu entry are added only while the tab strip is
            ' empty, so repeated setup does not duplicate them.
            If Me.Fichas.TotalBotones = 0 Then
                AppGlobals.AddToolStripButtonFor(Me.Nombre, Me.Fichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), "", 1, Nothing, Nothing, 1)
                Me.AgregarMenuConfig(StringTable.GetString(-943674868), 1)
            End If

            ' Saving starts hidden and accBoton.Tag is cleared before the selectors are
            ' initialized.
            MostrarGuardar(False)
            Me.accBoton.Tag = String.Empty

            Me.FolioDocumento.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, 603)
            LogoTipoObjeto(603, 2)

            ' The personnel selector is started before the three time selectors load; tab 1 later
            ' reads its IndicePersonal to choose focus.
            Me.GetPersonal().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.TablasDetalle, True, False)
            Me.SeleccionarHora03.Cargar()
            Me.SeleccionarHora02.Cargar()
            Me.SeleccionarHora01.Cargar()

            ' This button is added once, keyed by its own name, before BuildToolbar lays out the
            ' standard buttons.
            If Not Me.ToolStrip.Items.ContainsKey(StringTable.GetString(-943711057)) Then
                AppGlobals.AddToolStripButton("", Me.ToolStrip, StringTable.GetString(-943711057), 17, StringTable.GetString(-943711057), "", 0, AddressOf BarraBotonClick, "", 1)
            End If
            AppGlobals.BuildToolbar(Me.ToolStrip, True, borrar, True, False, False, True, False, False, AddressOf BarraBotonClick, True, False)

            ' The combo panel is shown only in SerieEspecial mode, and only in that mode are the
            ' lists filled.
            Me.TotalsPanel.Visible = AppGlobals.Connection.SerieEspecial
            If AppGlobals.Connection.SerieEspecial Then
                ' Each list is cleared before it is filled so repeated setup does not duplicate
                ' entries. Values run 0 to 12, and entry 0 has only a first text, shared with the
                ' other two lists.
                With Me.SeriesCombo.Items
                    .Clear()
                    .Add(New celValores(0, StringTable.GetString(-943639400), "", "", "", "", "", ""))
                    .Add(New celValores(1, StringTable.GetString(-943639380), StringTable.GetString(-943639369), "", "", "", "", ""))
                    .Add(New celValores(2, StringTable.GetString(-943639359), StringTable.GetString(-943639318), "", "", "", "", ""))
                    .Add(New celValores(3, StringTable.GetString(-943639321), StringTable.GetString(-943638757), "", "", "", "", ""))
                    .Add(New celValores(4, StringTable.GetString(-943638764), StringTable.GetString(-943638729), "", "", "", "", ""))
                    .Add(New celValores(5, StringTable.GetString(-943638706), StringTable.GetString(-943638688), "", "", "", "", ""))
                    .Add(New celValores(6, StringTable.GetString(-943638661), StringTable.GetString(-943638649), "", "", "", "", ""))
                    .Add(New celValores(7, StringTable.GetString(-943638640), StringTable.GetString(-943638593), "", "", "", "", ""))
                    .Add(New celValores(8, StringTable.GetString(-943638583), StringTable.GetString(-943638566), "", "", "", "", ""))
                    .Add(New celValores(9, StringTable.GetString(-943638572), StringTable.GetString(-943638531), "", "", "", "", ""))
                    .Add(New celValores(10, StringTable.GetString(-943638537), StringTable.GetString(-943638996), "", "", "", "", ""))
                    .Add(New celValores(11, StringTable.GetString(-943638983), StringTable.GetString(-943638952), "", "", "", "", ""))
                    .Add(New celValores(12, StringTable.GetString(-943638957), StringTable.GetString(-943638902), "", "", "", "", ""))
                End With
                ' Priority values run 0 to 2, with the same entry 0 as the series list.
                With Me.PriorityCombo.Items
                    .Clear()
                    .Add(New celValores(0, StringTable.GetString(-943639400), "", "", "", "", "", ""))
                    .Add(New celValores(1, StringTable.GetString(-943638905), StringTable.GetString(-943638875), "", "", "", "", ""))
                    .Add(New celValores(2, StringTable.GetString(-943638852), StringTable.GetString(-943638820), "", "", "", "", ""))
                End With
                ' Status values run 0 to 10. Entry 7 reuses the text pair of series entry 2.
                With Me.StatusCombo.Items
                    .Clear()
                    .Add(New celValores(0, StringTable.GetString(-943639400), "", "", "", "", "", ""))
                    .Add(New celValores(1, StringTable.GetString(-943638825), StringTable.GetString(-943638787), "", "", "", "", ""))
                    .Add(New celValores(2, StringTable.GetString(-943638794), StringTable.GetString(-943640293), "", "", "", "", ""))
                    .Add(New celValores(3, StringTable.GetString(-943640299), StringTable.GetString(-943640262), "", "", "", "", ""))
                    .Add(New celValores(4, StringTable.GetString(-943640265), StringTable.GetString(-943706626), "", "", "", "", ""))
                    .Add(New celValores(5, StringTable.GetString(-943640239), StringTable.GetString(-943640199), "", "", "", "", ""))
                    .Add(New celValores(6, StringTable.GetString(-943640205), StringTable.GetString(-943640166), "", "", "", "", ""))
                    .Add(New celValores(7, StringTable.GetString(-943639359), StringTable.GetString(-943639318), "", "", "", "", ""))
                    .Add(New celValores(8, StringTable.GetString(-943640172), StringTable.GetString(-943640134), "", "", "", "", ""))
                    .Add(New celValores(9, StringTable.GetString(-943640137), StringTable.GetString(-943640099), "", "", "", "", ""))
                    .Add(New celValores(10, StringTable.GetString(-943640087), StringTable.GetString(-943640066), "", "", "", "", ""))
                End With

                Exit Sub
            End If
        Else
            ' The flag is set before the setup runs, so a second click on the same tab skips this
            ' block.
            If Me.Fichas.BotonPreparado(IndiceContenido) Then Exit Sub
            Me.Fichas.BotonPreparado(IndiceContenido) = True
            Select Case IndiceContenido

                Case 1
                    With Me.Captura
                        ' Captura is initialized only once, and its columns are added only while
                        ' it has none. Drawing is switched off while both columns are added
                        ' (widths 200 and 180) and switched back on after.
                        If Not .Cargado Then
                            .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                        End If
                        If .TotalColumnas = 0 Then
                            .Dibujar = False
                            .AgregarColumna(StringTable.GetString(-943640565), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943650629), 1, ""), 200, 2, 0, 50, HorizontalAlignment.Left, 1, 0)
                            .AgregarColumna(StringTable.GetString(-943679553), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943650629), 2, ""), 180, 3, 2, 0, HorizontalAlignment.Right, 6, 0)
                            .Dibujar = True
                        End If
                    End With

            End Select
        End If
    End Sub

End Class
