' Product record window logic: Cargar prepares the window after the base load, and FichaClick runs
' each time a tab section is chosen. FichaClick sets Cargando, prepares the toolbar and the
' section, then locks and focuses that section's capture controls according to GuardarVisible and
' BloqueoPorUso. It then calls the base handler and re-applies read-only and enable rules to
' fields shared across sections. BloqueoPorUso, which section 7 can clear, decides whether the
' accounting checkboxes stay editable.
#Region "Imports"
Imports DrataLor.Estructuras
Imports DrataLor.inFacturacion.Eventos
Imports DrataLor.inProductividad.Eventos
Imports System.Drawing.Drawing2D.LinearGradientBrush
Imports DrataLor
Imports objFichas.ComprimeTipoObjeto
Imports DrataLor.Funciones
Imports DrataLor.inFichas.Eventos
#End Region

Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls; FichaClick reads ActiveCheckBox,
    ''' LineGrid and DefaultCheckBox.
    ''' </summary>
    Friend WithEvents ExportCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ActionToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AuxPanel As System.Windows.Forms.Panel
    Friend WithEvents CodePanel2 As System.Windows.Forms.Panel
    Friend WithEvents DescriptionPanel As System.Windows.Forms.Panel
    Friend WithEvents DescriptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents HistoryPanel As System.Windows.Forms.Panel
    Friend WithEvents HistoryLabel As System.Windows.Forms.Label
    Friend WithEvents LastUpdateLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel2 As System.Windows.Forms.Panel
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents LineGrid As ButtonListPanel
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents LinesPanel As System.Windows.Forms.Panel
    Friend WithEvents LinesView As System.Windows.Forms.DataGridView
    Friend WithEvents DefaultCheckBox As System.Windows.Forms.CheckBox

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        ' The base load runs first; Opcion1 is then cast to dcTipoObjeto and kept as TipoProducto,
        ' which LogoTipoObjeto receives at the end.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        TipoProducto = CType(Opcion1, dcTipoObjeto)

        ' Index 0 is used here, while FichaClick later passes the chosen section index.
        SetupToolbar(0)
        ObtenerPanelCabecera.Height = 65


        TerminarCarga(False)

        ' Text typed into GetTextBox03 is converted to upper case as it is entered.
        GetTextBox03.CharacterCasing = CharacterCasing.Upper


        TituloVentana(CType(GetAdditionalDescriptionTextBox(), Control))
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera, 2)

        CambiarTitulo(GetAdditionalDescriptionTextBox())

        CambiarTitulo(GetTextBox03)

        LogoTipoObjeto(TipoProducto, 1)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando stays True through the per-section changes and is reset just before the base
        ' handler runs.
        Cargando = True
        SetupToolbar(IndiceContenido)
        LoadTabSection(IndiceContenido)


        ' DefaultCheckBox is hidden on every section change, whichever section is chosen.
        Me.DefaultCheckBox.Visible = False
        Dim ctlAsociaciones As MovementDetailControl
        ' Each case locks its capture control unless GuardarVisible is True, then moves focus to
        ' that section's first field.
        Select Case IndiceContenido
            Case 1
                GetCaptura.Bloqueado(True) = Not GuardarVisible
                AppGlobals.Functions.DarFoco(GetTextBox03, False)
            Case 2
                If Not GetCheckBox03.Checked Then
                    GetSecondaryCaptureControl.Bloqueado(True) = True
                    GetSecondaryCaptureControl.Bloqueado(True) = Not GuardarVisible
                Else
                    GetSecondaryCaptureControl.Bloqueado(True) = True
                    GetSecondaryCaptureControl.Bloqueado = Not GuardarVisible
                    GetSecondaryCaptureControl.Dibujar = False
                    While GetSecondaryCaptureControl.TotalLineas() > 1
                        GetSecondaryCaptureControl.EliminarLinea(GetSecondaryCaptureControl.TotalLineas(), False)
                    End While
                    GetSecondaryCaptureControl.Dibujar = True
                End If
                GetMoneyDisplay.MostrarGuardar(GuardarVisible)
                AppGlobals.Functions.DarFoco(GetAmountTextBox, False)

                ' accBoton is moved onto the side panel, 3 pixels right of the amount box and
                ' level with it, and its Tag records that box's name.
                With accBoton
                    .Parent = GetSidePanel
                    .Left = GetAmountTextBox.Left + GetAmountTextBox.Width + 3
                    .Top = GetAmountTextBox.Top
                    .Tag = GetAmountTextBox.Name
                End With
                accBoton.Visible = GuardarVisible
            Case 3
                GetThirdCaptureControl.Bloqueado(True) = Not GuardarVisible
                AppGlobals.Functions.DarFoco(GetOptionsGroup, False)
                GetOptionsGroup.Enabled = Not BloqueoPorUso
            Case 4
                GetProductCaptureControl.Bloqueado = Not GuardarVisible
                AppGlobals.Functions.DarFoco(GetActiveCheckBox, False)
            Case 5
                GetCaptureControl.Bloqueado = Not GuardarVisible
                AppGlobals.Functions.DarFoco(GetCaptureControl, False)
            Case 6
                GetDocumentation01.DarFoco()
            Case 7
                ' The movement detail control is created once and found again by name on later
                ' visits, so the close handler is attached only once; its data is reloaded on
                ' every visit.
                If Not GetPanel06.Controls.ContainsKey(StringDecoder.GetString(-943669237)) Then
                    ctlAsociaciones = New MovementDetailControl
                    With ctlAsociaciones
                        .Visible = True
                        .Name = StringDecoder.GetString(-943669237)
                        .Dock = DockStyle.Fill
                    End With
                    GetPanel06.Controls.Add(ctlAsociaciones)
                    ctlAsociaciones.AddChildClosedHandler(AddressOf GeneralHabilitado)
                Else
                    ctlAsociaciones = CType(GetPanel06.Controls(StringDecoder.GetString(-943669237)), MovementDetailControl)
                End If
                ctlAsociaciones.LoadMovement(Empresa, Indice)
                ' The reference message is shown only while LineGrid has no button under that key.
                If Not LineGrid._buttons.Contains(StringDecoder.GetString(-943647903)) Then
                    ' Either condition triggers the message: any of the three checkboxes checked,
                    ' or at least one row in the movement grid.
                    Dim mAsociacionContable As Boolean = GetCheckBox03.Checked Or GetCheckBox02.Checked Or GetCheckBox01.Checked
                    Dim mTieneProveedor As Boolean = ctlAsociaciones IsNot Nothing AndAlso ctlAsociaciones.GetMovementGrid.RowCount > 0

                    If mAsociacionContable Or mTieneProveedor Then
                        ShowReferenceMessage(StringDecoder.GetString(-943647903), 3)
                        ' BloqueoPorUso is cleared only when the message came from grid rows
                        ' alone, with all three checkboxes unchecked.
                        If Not GetCheckBox03.Checked And Not GetCheckBox02.Checked And Not GetCheckBox01.Checked Then
                            BloqueoPorUso = False
                        End If

                    End If
                End If

        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
        ' These fields are forced read-only after the base handler, whichever section was chosen.
        GetAmountTextBox.ReadOnly = True
        GetTextBox04.ReadOnly = True
        GetTextBox07.ReadOnly = True
        GetTextBox06.ReadOnly = True
        GetTextBox11.ReadOnly = True
        ' The service checkbox is editable only when saving is allowed and neither GetCheckBox03
        ' nor ActiveCheckBox is checked; if either is checked, it is disabled.
        GetServiceCheckBox.Enabled = Not (GetCheckBox03.Checked Or Me.ActiveCheckBox.Checked) And GuardarVisible
        ' The three checkboxes and ActiveCheckBox are editable only when saving is allowed and
        ' BloqueoPorUso is False.
        GetCheckBox03.Enabled = Not BloqueoPorUso And GuardarVisible

        GetCheckBox02.Enabled = Not BloqueoPorUso And GuardarVisible
        GetCheckBox01.Enabled = Not BloqueoPorUso And GuardarVisible
        Me.ActiveCheckBox.Enabled = Not BloqueoPorUso And GuardarVisible
        ' The stock checkbox can be edited only while GetCheckBox03 is checked and saving is
        ' allowed.
        GetStockCheckBox.Enabled = GuardarVisible And GetCheckBox03.Checked
    End Sub

End Class
