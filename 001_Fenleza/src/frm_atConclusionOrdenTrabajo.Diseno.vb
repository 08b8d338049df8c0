' Creates, configures and arranges every control of this work-order conclusion form, a frmDatos
' subclass, inside InitializeControls. Each control is created and stored through a Set accessor
' and then read back through the matching Get accessor, so those accessors are the state shared by
' creation, property setup and nesting. The steps run in a fixed order: create the controls,
' suspend layout on each panel that receives children, set properties and nest children, add the
' top-level controls and fix their z-order, then resume layout on each panel and finally on the
' form. Top-docked panels stack in reverse order of their Controls.Add calls, so the order of
' those calls sets the vertical order of every section.
Partial Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeControls()
        ' _components is the container passed to the timer's constructor further down, so
        ' disposing the container also disposes the timer. Controls are instead owned through the
        ' Controls collections they are added to.
        Me._components = New System.ComponentModel.Container()
        Me.SetPanel01(New System.Windows.Forms.Panel())
        Me.SetPanel02(New System.Windows.Forms.Panel())
        Me.SetPanel03(New System.Windows.Forms.Panel())
        ' This capture control is later docked to fill the lower part of the observations
        ' container, under a 21-pixel title strip.
        Me.SetCaptura(New objCaptura.Captura())
        Me.SetPanel04(New System.Windows.Forms.Panel())
        Me.SetLabel01(New System.Windows.Forms.Label())
        Me.SetPanel05(New System.Windows.Forms.Panel())
        Me.SetTotalsPanel(New System.Windows.Forms.Panel())
        Me.SetStatusCombo(New System.Windows.Forms.ComboBox())
        Me.SetPriorityCombo(New System.Windows.Forms.ComboBox())
        Me.SetSeriesCombo(New System.Windows.Forms.ComboBox())
        Me.SetTitleLabel(New System.Windows.Forms.Label())
        Me.SetSubtitleLabel(New System.Windows.Forms.Label())
        Me.SetInfoLabel(New System.Windows.Forms.Label())
        Me.SetPanel06(New System.Windows.Forms.Panel())
        Me.SetMainPanel(New System.Windows.Forms.Panel())
        Me.SetConclusionTextBox(New System.Windows.Forms.TextBox())
        Me.SetLabel02(New System.Windows.Forms.Label())
        Me.SetPanel10(New System.Windows.Forms.Panel())
        Me.SetPanel08(New System.Windows.Forms.Panel())
        Me.SetTextBox01(New System.Windows.Forms.TextBox())
        Me.SetLabel03(New System.Windows.Forms.Label())
        Me.SetLabel04(New System.Windows.Forms.Label())
        Me.SetTextBox02(New System.Windows.Forms.TextBox())
        Me.SetTextBox03(New System.Windows.Forms.TextBox())
        Me.SetLabel05(New System.Windows.Forms.Label())
        Me.SetPanel11(New System.Windows.Forms.Panel())
        Me.SetButton03(New System.Windows.Forms.Button())
        ' Three separate time pickers are created here. They are later placed in one row in
        ' reverse order, with the third one at the far left.
        Me.SetSeleccionarHora01(New DrataLor.ocxSeleccionarHora())
        Me.SetSeleccionarHora02(New DrataLor.ocxSeleccionarHora())
        Me.SetSeleccionarHora03(New DrataLor.ocxSeleccionarHora())
        Me.SetLabel09(New System.Windows.Forms.Label())
        Me.SetLabel10(New System.Windows.Forms.Label())
        Me.SetLabel11(New System.Windows.Forms.Label())
        Me.SetLabel08(New System.Windows.Forms.Label())
        Me.SetPanel12(New System.Windows.Forms.Panel())
        ' This personnel selector gets its own 27-pixel row, with a caption label to its left.
        Me.SetPersonal(New DrataLor.ocxPersonal())
        Me.SetLabel07(New System.Windows.Forms.Label())
        Me.SetPanel14(New System.Windows.Forms.Panel())
        Me.SetButton02(New System.Windows.Forms.Button())
        Me.SetLabel12(New System.Windows.Forms.Label())
        Me.SetPanel13(New System.Windows.Forms.Panel())
        Me.SetButton01(New System.Windows.Forms.Button())
        Me.SetLabel06(New System.Windows.Forms.Label())
        Me.SetPanel07(New System.Windows.Forms.Panel())
        Me.SetPanel09(New System.Windows.Forms.Panel())
        Me.SetPanel15(New System.Windows.Forms.Panel())
        Me.SetTextBox04(New System.Windows.Forms.TextBox())
        Me.SetLabel13(New System.Windows.Forms.Label())
        Me.SetLabel14(New System.Windows.Forms.Label())
        Me.SetTextBox05(New System.Windows.Forms.TextBox())
        ' Although its accessor is named ConclusionEditor, the control created here is a
        ' DateDisplay. It is configured below only with a Fecha value and docking.
        Me.SetConclusionEditor(New DateDisplay())
        Me.SetFolioDocumento(New DrataLor.ocxFolioDocumento())
        Me.SetToolStrip(New System.Windows.Forms.ToolStrip())
        Me.SetSecondaryPanel(New System.Windows.Forms.Panel())
        ' Each of these three ColumnSetupControl instances later fills one bordered 200 x 100
        ' panel placed directly on the form, not inside the main content panel.
        Me.SetPrimaryDetailGrid(New ColumnSetupControl())
        Me.SetDetailPanel(New System.Windows.Forms.Panel())
        Me.SetSecondaryDetailGrid(New ColumnSetupControl())
        Me.SetFooterPanel(New System.Windows.Forms.Panel())
        Me.SetTertiaryDetailGrid(New ColumnSetupControl())
        ' Passing _components to the Timer constructor registers the timer with that container,
        ' which is what ties its disposal to the form's components.
        Me.SetRefreshTimer(New System.Windows.Forms.Timer(Me._components))
        ' Layout is suspended on each panel that receives children, so that docking, padding and
        ' auto-sizing are not recalculated after every property assignment. Each of these calls is
        ' matched by a ResumeLayout at the end of the method.
        Me.GetPanel01().SuspendLayout()
        Me.GetPanel02().SuspendLayout()
        Me.GetPanel03().SuspendLayout()
        Me.GetPanel04().SuspendLayout()
        Me.GetPanel05().SuspendLayout()
        Me.GetTotalsPanel().SuspendLayout()
        Me.GetPanel06().SuspendLayout()
        Me.GetPanel16().SuspendLayout()
        Me.GetPanel10().SuspendLayout()
        Me.GetPanel08().SuspendLayout()
        Me.GetPanel11().SuspendLayout()
        Me.GetPanel12().SuspendLayout()
        Me.GetPanel14().SuspendLayout()
        Me.GetPanel13().SuspendLayout()
        Me.GetPanel07().SuspendLayout()
        Me.GetPanel15().SuspendLayout()
        Me.GetSecondaryPanel().SuspendLayout()
        Me.GetDetailPanel().SuspendLayout()
        Me.GetFooterPanel().SuspendLayout()
        ' The form itself is suspended last and resumed last, so its top-level docking and z-order
        ' are computed only once all nested panels are finished.
        Me.SuspendLayout()
        '
        'obxPanelEncabezado
        '
        Me.GetPanel01().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ' Panel01 has a 1-pixel FixedSingle border and 10-pixel padding, and Panel02 fills it.
        ' Worked example: 696 - 2 - 20 = 674 wide and 539 - 2 - 20 = 517 high, at an offset of
        ' (10, 10).
        Me.GetPanel01().Controls.Add(Me.GetPanel02())
        Me.GetPanel01().Location = New System.Drawing.Point(54, 70)
        ' The name is produced at run time by StringDecoder.GetString from a fixed integer key.
        ' Many Name, Tag and Text values below are set the same way, while others are plain
        ' literals.
        Me.GetPanel01().Name = StringDecoder.GetString(-943684543)
        Me.GetPanel01().Padding = New System.Windows.Forms.Padding(10)
        ' At location (54, 70), this 696 x 539 panel ends at (750, 609), inside the 784 x 621
        ' client area set near the end of the method.
        Me.GetPanel01().Size = New System.Drawing.Size(696, 539)
        Me.GetPanel01().TabIndex = 15
        '
        'Panel3
        '
        Me.GetPanel02().BackColor = System.Drawing.SystemColors.Window
        ' Panel03 is added before Panel05, so Panel05 docks first at the top and the Fill panel
        ' takes what is left below it. Worked example: 517 - 448 = 69 pixels of height, starting
        ' at y 448.
        Me.GetPanel02().Controls.Add(Me.GetPanel03())
        Me.GetPanel02().Controls.Add(Me.GetPanel05())
        Me.GetPanel02().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel02().Location = New System.Drawing.Point(10, 10)
        Me.GetPanel02().Name = "Panel3"
        Me.GetPanel02().Size = New System.Drawing.Size(674, 517)
        Me.GetPanel02().TabIndex = 3
        '
        'obxPanel_Contenedor_Observaciones
        '
        Me.GetPanel03().Controls.Add(Me.GetCaptura())
        ' Panel04 is added after the capture control, so it docks first as a 21-pixel top strip.
        ' The capture control then fills the rest: 69 - 21 = 48 pixels high, starting at y 21.
        Me.GetPanel03().Controls.Add(Me.GetPanel04())
        Me.GetPanel03().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel03().Location = New System.Drawing.Point(0, 448)
        Me.GetPanel03().Name = "obxPanel_Contenedor_Observaciones"
        Me.GetPanel03().Size = New System.Drawing.Size(674, 69)
        Me.GetPanel03().TabIndex = 1
        ' The whole observations block starts hidden, so only the stacked sections of Panel05 show
        ' until code elsewhere sets Visible to True.
        Me.GetPanel03().Visible = False
        '
        'cc
        '
        Me.GetCaptura().BackColor = System.Drawing.SystemColors.Control
        Me.GetCaptura().Bloqueado = False
        Me.GetCaptura().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetCaptura().ColorFondo = System.Drawing.Color.Empty
        Me.GetCaptura().ColorTitulo = System.Drawing.Color.Empty
        Me.GetCaptura().ColumnaSeleccionada = 0
        Me.GetCaptura().Dibujar = False
        ' With Fill docking and zero margin, the capture control takes the entire 674 x 48 area
        ' under the title strip. Its selected line and column start at 0, and its selected column
        ' name starts empty.
        Me.GetCaptura().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetCaptura().LineaSeleccionada = 0
        Me.GetCaptura().Location = New System.Drawing.Point(0, 21)
        Me.GetCaptura().Margin = New System.Windows.Forms.Padding(0)
        Me.GetCaptura().Name = "cc"
        Me.GetCaptura().NombreColumnaSeleccionada = String.Empty
        Me.GetCaptura().Size = New System.Drawing.Size(674, 48)
        Me.GetCaptura().TabIndex = 5
        '
        'PanelX3
        '
        Me.GetPanel04().AutoSize = True
        Me.GetPanel04().Controls.Add(Me.GetLabel01())
        Me.GetPanel04().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel04().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel04().Name = "PanelX3"
        ' The 5-pixel left and right padding places the top-docked title at x 5 and narrows it to
        ' 674 - 10 = 664 pixels.
        Me.GetPanel04().Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.GetPanel04().Size = New System.Drawing.Size(674, 21)
        Me.GetPanel04().TabIndex = 6
        '
        'cmbTipoObservacion_Lbl_Titulo
        '
        Me.GetLabel01().Dock = System.Windows.Forms.DockStyle.Top
        ' The title uses Arial Narrow at 10 points in bold, with character set 0 passed as a Byte.
        Me.GetLabel01().Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel01().Location = New System.Drawing.Point(5, 0)
        Me.GetLabel01().Name = "cmbTipoObservacion_Lbl_Titulo"
        Me.GetLabel01().Size = New System.Drawing.Size(664, 21)
        Me.GetLabel01().TabIndex = 5
        Me.GetLabel01().Text = "Jefe de Servicio"
        Me.GetLabel01().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'obxPanel_Contenedor_Observaciones_Controles_Base
        '
        Me.GetPanel05().AutoSize = True
        ' The four children are added in the reverse of their on-screen order, because the last
        ' one added docks first. Worked example: Panel07 sits at y 0 and is 82 high, Panel10 at 82
        ' is 225 high, Panel06 at 307 is 89 high, and TotalsPanel at 396 is 52 high. Together they
        ' total 448, which is this panel's height.
        Me.GetPanel05().Controls.Add(Me.GetTotalsPanel())
        Me.GetPanel05().Controls.Add(Me.GetPanel06())
        Me.GetPanel05().Controls.Add(Me.GetPanel10())
        Me.GetPanel05().Controls.Add(Me.GetPanel07())
        ' With AutoSize and Top docking, this panel's height follows the sum of its stacked
        ' children. That sum decides where the hidden observations block would start.
        Me.GetPanel05().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel05().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel05().Name = "obxPanel_Contenedor_Observaciones_Controles_Base"
        Me.GetPanel05().Size = New System.Drawing.Size(674, 448)
        Me.GetPanel05().TabIndex = 0
        '
        'obxPanel_Contenedor_Clasificaciones
        '
        Me.GetTotalsPanel().AutoSize = True
        ' This row holds three drop-down lists side by side, each with a caption label placed
        ' above it rather than docked.
        Me.GetTotalsPanel().Controls.Add(Me.GetStatusCombo())
        Me.GetTotalsPanel().Controls.Add(Me.GetPriorityCombo())
        Me.GetTotalsPanel().Controls.Add(Me.GetSeriesCombo())
        Me.GetTotalsPanel().Controls.Add(Me.GetTitleLabel())
        Me.GetTotalsPanel().Controls.Add(Me.GetSubtitleLabel())
        Me.GetTotalsPanel().Controls.Add(Me.GetInfoLabel())
        Me.GetTotalsPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetTotalsPanel().Location = New System.Drawing.Point(0, 396)
        Me.GetTotalsPanel().Name = "obxPanel_Contenedor_Clasificaciones"
        ' The 5-pixel bottom padding leaves a gap under the combo row when AutoSize computes this
        ' panel's height.
        Me.GetTotalsPanel().Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.GetTotalsPanel().Size = New System.Drawing.Size(674, 52)
        Me.GetTotalsPanel().TabIndex = 3
        '
        'cmbSubClasificacion
        '
        Me.GetStatusCombo().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GetStatusCombo().FormattingEnabled = True
        ' The combos are 180 pixels wide with 6-pixel gaps. Worked example: 10 + 180 + 6 = 196 and
        ' 196 + 180 + 6 = 382, which are the x positions of the three lists.
        Me.GetStatusCombo().Location = New System.Drawing.Point(382, 23)
        Me.GetStatusCombo().Name = "cmbSubClasificacion"
        Me.GetStatusCombo().Size = New System.Drawing.Size(180, 21)
        Me.GetStatusCombo().TabIndex = 2
        '
        'cmbClasificacion
        '
        Me.GetPriorityCombo().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GetPriorityCombo().FormattingEnabled = True
        Me.GetPriorityCombo().Location = New System.Drawing.Point(196, 23)
        Me.GetPriorityCombo().Name = "cmbClasificacion"
        Me.GetPriorityCombo().Size = New System.Drawing.Size(180, 21)
        Me.GetPriorityCombo().TabIndex = 1
        '
        'cmbEquipo
        '
        Me.GetSeriesCombo().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GetSeriesCombo().FormattingEnabled = True
        Me.GetSeriesCombo().Location = New System.Drawing.Point(10, 23)
        Me.GetSeriesCombo().Name = "cmbEquipo"
        Me.GetSeriesCombo().Size = New System.Drawing.Size(180, 21)
        ' Tab indexes 0, 1 and 2 follow the x positions 10, 196 and 382, so Tab moves through the
        ' combos from left to right.
        Me.GetSeriesCombo().TabIndex = 0
        '
        'cmbClasificacion_Lbl_Titulo
        '
        Me.GetTitleLabel().Location = New System.Drawing.Point(196, 4)
        Me.GetTitleLabel().Name = "cmbClasificacion_Lbl_Titulo"
        Me.GetTitleLabel().Size = New System.Drawing.Size(157, 16)
        Me.GetTitleLabel().TabIndex = 2
        Me.GetTitleLabel().Text = "Clasificación"
        '
        'cmbSubClasificacion_Lbl_Titulo
        '
        Me.GetSubtitleLabel().Location = New System.Drawing.Point(7, 4)
        Me.GetSubtitleLabel().Name = "cmbSubClasificacion_Lbl_Titulo"
        Me.GetSubtitleLabel().Size = New System.Drawing.Size(157, 16)
        Me.GetSubtitleLabel().TabIndex = 0
        Me.GetSubtitleLabel().Tag = String.Empty
        Me.GetSubtitleLabel().Text = "Equipo"
        '
        'cmbEquipo_Lbl_Titulo
        '
        Me.GetInfoLabel().Location = New System.Drawing.Point(379, 4)
        Me.GetInfoLabel().Name = "cmbEquipo_Lbl_Titulo"
        Me.GetInfoLabel().Size = New System.Drawing.Size(157, 16)
        Me.GetInfoLabel().TabIndex = 0
        Me.GetInfoLabel().Text = "Sub Clasificación"
        '
        'obxPanel_Contenedor_DetalleTrabajo_Botones
        '
        Me.GetPanel06().Controls.Add(Me.GetPanel16())
        Me.GetPanel06().Controls.Add(Me.GetLabel02())
        Me.GetPanel06().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel06().Location = New System.Drawing.Point(0, 307)
        Me.GetPanel06().Name = "obxPanel_Contenedor_DetalleTrabajo_Botones"
        Me.GetPanel06().Size = New System.Drawing.Size(674, 89)
        Me.GetPanel06().TabIndex = 2
        '
        'obxPanel_Contenedor_DetalleTrabajo_Controles
        '
        Me.GetPanel16().Controls.Add(Me.GetConclusionTextBox())
        Me.GetPanel16().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel16().Location = New System.Drawing.Point(163, 0)
        Me.GetPanel16().Name = "obxPanel_Contenedor_DetalleTrabajo_Controles"
        ' The 6-pixel left padding is why the text box starts at x 6 inside this panel. The
        ' 5-pixel right padding trims the space available on the other side.
        Me.GetPanel16().Padding = New System.Windows.Forms.Padding(6, 0, 5, 0)
        Me.GetPanel16().Size = New System.Drawing.Size(511, 89)
        Me.GetPanel16().TabIndex = 0
        '
        'txtObservacion
        '
        Me.GetConclusionTextBox().AcceptsReturn = True
        ' Left docking keeps the 89-pixel height of the row but fixes the width at 373, leaving
        ' the rest of the 511-pixel panel empty to the right.
        Me.GetConclusionTextBox().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetConclusionTextBox().Location = New System.Drawing.Point(6, 0)
        Me.GetConclusionTextBox().Multiline = True
        Me.GetConclusionTextBox().Name = "txtObservacion"
        Me.GetConclusionTextBox().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GetConclusionTextBox().Size = New System.Drawing.Size(373, 89)
        Me.GetConclusionTextBox().TabIndex = 0
        Me.GetConclusionTextBox().Tag = "observacion"
        '
        'lblObservacion
        '
        Me.GetLabel02().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetLabel02().Location = New System.Drawing.Point(0, 0)
        Me.GetLabel02().Name = "lblObservacion"
        Me.GetLabel02().Size = New System.Drawing.Size(163, 89)
        Me.GetLabel02().TabIndex = 23
        Me.GetLabel02().Text = "Observación del detalle"
        ' TopRight alignment lines the caption up with the first line of the text box and keeps it
        ' flush against the 163-pixel column edge.
        Me.GetLabel02().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'obxPanel_Contenedor_DatosVentaServicio
        '
        Me.GetPanel10().AutoSize = True
        ' The five rows stack in reverse order of addition. Worked example: Panel13 is at y 0 (27
        ' high), Panel14 at 27 (27), Panel12 at 54 (27), Panel11 at 81 (61) and Panel08 at 142
        ' (83). Together they total 225, this panel's height.
        Me.GetPanel10().Controls.Add(Me.GetPanel08())
        Me.GetPanel10().Controls.Add(Me.GetPanel11())
        Me.GetPanel10().Controls.Add(Me.GetPanel12())
        Me.GetPanel10().Controls.Add(Me.GetPanel14())
        Me.GetPanel10().Controls.Add(Me.GetPanel13())
        Me.GetPanel10().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel10().Location = New System.Drawing.Point(0, 82)
        Me.GetPanel10().Name = "obxPanel_Contenedor_DatosVentaServicio"
        Me.GetPanel10().Size = New System.Drawing.Size(674, 225)
        Me.GetPanel10().TabIndex = 1
        '
        'obxPanel_Contenedor_DatosVentaServicio_Controles
        '
        Me.GetPanel08().Controls.Add(Me.GetTextBox01())
        Me.GetPanel08().Controls.Add(Me.GetLabel03())
        Me.GetPanel08().Controls.Add(Me.GetLabel04())
        Me.GetPanel08().Controls.Add(Me.GetTextBox02())
        Me.GetPanel08().Controls.Add(Me.GetTextBox03())
        Me.GetPanel08().Controls.Add(Me.GetLabel05())
        Me.GetPanel08().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel08().Location = New System.Drawing.Point(0, 142)
        Me.GetPanel08().Name = "obxPanel_Contenedor_DatosVentaServicio_Controles"
        Me.GetPanel08().Size = New System.Drawing.Size(674, 83)
        Me.GetPanel08().TabIndex = 5
        '
        'TextBox01
        '
        Me.GetTextBox01().Location = New System.Drawing.Point(169, 32)
        Me.GetTextBox01().Name = StringDecoder.GetString(-943657172)
        Me.GetTextBox01().Size = New System.Drawing.Size(291, 20)
        ' Tab order inside this panel goes from top to bottom: TextBox02 at y 6 is 0, this box at
        ' y 32 is 1, and TextBox03 at y 58 is 2.
        Me.GetTextBox01().TabIndex = 1
        ' The Tag comes from the same decoder as the Name, so it is a run-time string, not a
        ' literal.
        Me.GetTextBox01().Tag = StringDecoder.GetString(-943649807)
        '
        'Label03
        '
        Me.GetLabel03().Location = New System.Drawing.Point(6, 33)
        Me.GetLabel03().Name = StringDecoder.GetString(-943657187)
        Me.GetLabel03().Size = New System.Drawing.Size(157, 16)
        Me.GetLabel03().TabIndex = 2
        Me.GetLabel03().Text = StringDecoder.GetString(-943650303)
        Me.GetLabel03().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label04
        '
        Me.GetLabel04().Location = New System.Drawing.Point(6, 7)
        Me.GetLabel04().Name = StringDecoder.GetString(-943669505)
        Me.GetLabel04().Size = New System.Drawing.Size(157, 16)
        Me.GetLabel04().TabIndex = 0
        Me.GetLabel04().Tag = String.Empty
        Me.GetLabel04().Text = StringDecoder.GetString(-943692235)
        Me.GetLabel04().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox02
        '
        Me.GetTextBox02().Location = New System.Drawing.Point(169, 6)
        Me.GetTextBox02().Name = StringDecoder.GetString(-943671023)
        Me.GetTextBox02().Size = New System.Drawing.Size(291, 20)
        Me.GetTextBox02().TabIndex = 0
        ' This top row's input gets tab index 0, so it receives focus first within the panel.
        Me.GetTextBox02().Tag = StringDecoder.GetString(-943650276)
        '
        'TextBox03
        '
        Me.GetTextBox03().Location = New System.Drawing.Point(169, 58)
        Me.GetTextBox03().Name = StringDecoder.GetString(-943654494)
        Me.GetTextBox03().Size = New System.Drawing.Size(291, 20)
        Me.GetTextBox03().TabIndex = 2
        Me.GetTextBox03().Tag = StringDecoder.GetString(-943650260)
        '
        'Label05
        '
        Me.GetLabel05().Location = New System.Drawing.Point(6, 59)
        Me.GetLabel05().Name = StringDecoder.GetString(-943665485)
        Me.GetLabel05().Size = New System.Drawing.Size(157, 16)
        Me.GetLabel05().TabIndex = 0
        Me.GetLabel05().Text = StringDecoder.GetString(-943650244)
        Me.GetLabel05().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel11
        '
        Me.GetPanel11().Controls.Add(Me.GetButton03())
        Me.GetPanel11().Controls.Add(Me.GetSeleccionarHora01())
        Me.GetPanel11().Controls.Add(Me.GetSeleccionarHora02())
        Me.GetPanel11().Controls.Add(Me.GetSeleccionarHora03())
        Me.GetPanel11().Controls.Add(Me.GetLabel09())
        Me.GetPanel11().Controls.Add(Me.GetLabel10())
        Me.GetPanel11().Controls.Add(Me.GetLabel11())
        Me.GetPanel11().Controls.Add(Me.GetLabel08())
        Me.GetPanel11().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel11().Location = New System.Drawing.Point(0, 81)
        Me.GetPanel11().Name = StringDecoder.GetString(-943650227)
        Me.GetPanel11().Size = New System.Drawing.Size(674, 61)
        Me.GetPanel11().TabIndex = 4
        '
        'Button03
        '
        Me.GetButton03().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetButton03().Location = New System.Drawing.Point(10, 26)
        Me.GetButton03().Name = StringDecoder.GetString(-943650222)
        Me.GetButton03().Size = New System.Drawing.Size(153, 22)
        Me.GetButton03().TabIndex = 0
        Me.GetButton03().UseVisualStyleBackColor = False
        '
        'SeleccionarHora01
        '
        Me.GetSeleccionarHora01().BackColor = System.Drawing.Color.Transparent
        ' New Date(0L) is a DateTime of zero ticks. The time and both of its bounds therefore
        ' start at the same value until code elsewhere assigns real ones.
        Me.GetSeleccionarHora01().Hora = New Date(CType(0, Long))
        Me.GetSeleccionarHora01().HoraMaxima = New Date(CType(0, Long))
        Me.GetSeleccionarHora01().HoraMinima = New Date(CType(0, Long))
        Me.GetSeleccionarHora01().Location = New System.Drawing.Point(447, 26)
        Me.GetSeleccionarHora01().Name = StringDecoder.GetString(-943650205)
        Me.GetSeleccionarHora01().Size = New System.Drawing.Size(133, 25)
        Me.GetSeleccionarHora01().TabIndex = 3
        '
        'SeleccionarHora02
        '
        Me.GetSeleccionarHora02().BackColor = System.Drawing.Color.Transparent
        Me.GetSeleccionarHora02().Hora = New Date(CType(0, Long))
        Me.GetSeleccionarHora02().HoraMaxima = New Date(CType(0, Long))
        Me.GetSeleccionarHora02().HoraMinima = New Date(CType(0, Long))
        Me.GetSeleccionarHora02().Location = New System.Drawing.Point(308, 26)
        Me.GetSeleccionarHora02().Name = StringDecoder.GetString(-943650189)
        Me.GetSeleccionarHora02().Size = New System.Drawing.Size(133, 25)
        Me.GetSeleccionarHora02().TabIndex = 2
        '
        'SeleccionarHora03
        '
        Me.GetSeleccionarHora03().BackColor = System.Drawing.Color.Transparent
        Me.GetSeleccionarHora03().Hora = New Date(CType(0, Long))
        Me.GetSeleccionarHora03().HoraMaxima = New Date(CType(0, Long))
        Me.GetSeleccionarHora03().HoraMinima = New Date(CType(0, Long))
        Me.GetSeleccionarHora03().Location = New System.Drawing.Point(169, 26)
        Me.GetSeleccionarHora03().Name = StringDecoder.GetString(-943650174)
        Me.GetSeleccionarHora03().Size = New System.Drawing.Size(133, 25)
        ' This rightmost-in-code picker sits farthest left, at x 169, and has tab index 1. Tabbing
        ' therefore goes button, then the pickers at 169, 308 and 447, even though they are
        ' numbered 03, 02, 01.
        Me.GetSeleccionarHora03().TabIndex = 1
        '
        'Label09
        '
        Me.GetLabel09().AutoSize = True
        Me.GetLabel09().Location = New System.Drawing.Point(444, 10)
        Me.GetLabel09().Name = StringDecoder.GetString(-943646931)
        Me.GetLabel09().Size = New System.Drawing.Size(60, 13)
        Me.GetLabel09().TabIndex = 5
        Me.GetLabel09().Text = StringDecoder.GetString(-943650158)
        Me.GetLabel09().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.GetLabel10().AutoSize = True
        Me.GetLabel10().Location = New System.Drawing.Point(305, 10)
        Me.GetLabel10().Name = StringDecoder.GetString(-943665470)
        Me.GetLabel10().Size = New System.Drawing.Size(67, 13)
        Me.GetLabel10().TabIndex = 5
        Me.GetLabel10().Text = StringDecoder.GetString(-943650140)
        Me.GetLabel10().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.GetLabel11().AutoSize = True
        Me.GetLabel11().Location = New System.Drawing.Point(166, 10)
        Me.GetLabel11().Name = StringDecoder.GetString(-943646770)
        Me.GetLabel11().Size = New System.Drawing.Size(72, 13)
        Me.GetLabel11().TabIndex = 5
        Me.GetLabel11().Text = StringDecoder.GetString(-943650103)
        Me.GetLabel11().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label08
        '
        Me.GetLabel08().AutoSize = True
        Me.GetLabel08().Location = New System.Drawing.Point(7, 10)
        Me.GetLabel08().Name = StringDecoder.GetString(-943646785)
        Me.GetLabel08().Size = New System.Drawing.Size(37, 13)
        Me.GetLabel08().TabIndex = 5
        Me.GetLabel08().Text = StringDecoder.GetString(-943706139)
        Me.GetLabel08().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel12
        '
        Me.GetPanel12().Controls.Add(Me.GetPersonal())
        Me.GetPanel12().Controls.Add(Me.GetLabel07())
        Me.GetPanel12().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel12().Location = New System.Drawing.Point(0, 54)
        Me.GetPanel12().Name = StringDecoder.GetString(-943650081)
        Me.GetPanel12().Size = New System.Drawing.Size(674, 27)
        Me.GetPanel12().TabIndex = 3
        '
        'Personal
        '
        Me.GetPersonal().BackColor = System.Drawing.Color.Transparent
        ' The selected personnel index starts at 0, cast to Long to match the property's type.
        Me.GetPersonal().IndicePersonal = CType(0, Long)
        Me.GetPersonal().Location = New System.Drawing.Point(169, 3)
        Me.GetPersonal().Name = StringDecoder.GetString(-943650076)
        Me.GetPersonal().Size = New System.Drawing.Size(93, 20)
        Me.GetPersonal().TabIndex = 0
        '
        'Label07
        '
        Me.GetLabel07().Location = New System.Drawing.Point(3, 8)
        Me.GetLabel07().Name = StringDecoder.GetString(-943670701)
        Me.GetLabel07().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel07().TabIndex = 3
        Me.GetLabel07().Text = StringDecoder.GetString(-943639282)
        Me.GetLabel07().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel14
        '
        Me.GetPanel14().Controls.Add(Me.GetButton02())
        Me.GetPanel14().Controls.Add(Me.GetLabel12())
        Me.GetPanel14().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel14().Location = New System.Drawing.Point(0, 27)
        Me.GetPanel14().Name = StringDecoder.GetString(-943639250)
        Me.GetPanel14().Size = New System.Drawing.Size(674, 27)
        Me.GetPanel14().TabIndex = 2
        '
        'Button02
        '
        Me.GetButton02().BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetButton02().Location = New System.Drawing.Point(169, 2)
        Me.GetButton02().Name = StringDecoder.GetString(-943639241)
        Me.GetButton02().Size = New System.Drawing.Size(318, 22)
        ' Tab index 4 here and 0 on Button01 do not compete with each other, because TabIndex
        ' orders controls only within the same parent, and these two buttons are in different
        ' panels.
        Me.GetButton02().TabIndex = 4
        ' Button02 and Button01 take their Text from the same decoder key, so both show the same
        ' caption until code changes one of them.
        Me.GetButton02().Text = StringDecoder.GetString(-943718069)
        Me.GetButton02().UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.GetLabel12().Location = New System.Drawing.Point(3, 8)
        Me.GetLabel12().Name = StringDecoder.GetString(-943670349)
        Me.GetLabel12().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel12().TabIndex = 3
        Me.GetLabel12().Text = StringDecoder.GetString(-943639215)
        Me.GetLabel12().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel13
        '
        Me.GetPanel13().Controls.Add(Me.GetButton01())
        Me.GetPanel13().Controls.Add(Me.GetLabel06())
        Me.GetPanel13().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel13().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel13().Name = StringDecoder.GetString(-943639195)
        Me.GetPanel13().Size = New System.Drawing.Size(674, 27)
        Me.GetPanel13().TabIndex = 1
        '
        'Button01
        '
        Me.GetButton01().BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetButton01().Location = New System.Drawing.Point(169, 2)
        Me.GetButton01().Name = StringDecoder.GetString(-943639158)
        Me.GetButton01().Size = New System.Drawing.Size(318, 22)
        Me.GetButton01().TabIndex = 0
        Me.GetButton01().Text = StringDecoder.GetString(-943718069)
        Me.GetButton01().UseVisualStyleBackColor = False
        '
        'Label06
        '
        Me.GetLabel06().Location = New System.Drawing.Point(3, 7)
        Me.GetLabel06().Name = StringDecoder.GetString(-943670279)
        Me.GetLabel06().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel06().TabIndex = 1
        Me.GetLabel06().Text = StringDecoder.GetString(-943639126)
        Me.GetLabel06().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel07
        '
        Me.GetPanel07().AutoSize = True
        Me.GetPanel07().Controls.Add(Me.GetPanel09())
        Me.GetPanel07().Controls.Add(Me.GetPanel15())
        Me.GetPanel07().Controls.Add(Me.GetConclusionEditor())
        Me.GetPanel07().Controls.Add(Me.GetFolioDocumento())
        Me.GetPanel07().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel07().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel07().Name = StringDecoder.GetString(-943639107)
        Me.GetPanel07().Size = New System.Drawing.Size(674, 82)
        Me.GetPanel07().TabIndex = 0
        '
        'Panel09
        '
        Me.GetPanel09().AutoSize = True
        Me.GetPanel09().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel09().Location = New System.Drawing.Point(0, 82)
        Me.GetPanel09().Name = StringDecoder.GetString(-943684452)
        Me.GetPanel09().Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        ' This panel has no children and a height of 0, so with AutoSize it takes up no vertical
        ' space. Its 5-pixel side padding matters only if something is added to it.
        Me.GetPanel09().Size = New System.Drawing.Size(515, 0)
        Me.GetPanel09().TabIndex = 26
        '
        'Panel15
        '
        Me.GetPanel15().Controls.Add(Me.GetTextBox04())
        Me.GetPanel15().Controls.Add(Me.GetLabel13())
        Me.GetPanel15().Controls.Add(Me.GetLabel14())
        Me.GetPanel15().Controls.Add(Me.GetTextBox05())
        Me.GetPanel15().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel15().Location = New System.Drawing.Point(0, 24)
        Me.GetPanel15().Name = StringDecoder.GetString(-943639103)
        Me.GetPanel15().Size = New System.Drawing.Size(515, 58)
        Me.GetPanel15().TabIndex = 0
        ' While this panel stays hidden, docking skips it. The section's height then comes from
        ' the folio control's 82-pixel minimum rather than from the stacked rows.
        Me.GetPanel15().Visible = False
        '
        'objPanel_Datos_Hoja_VORSA
        '
        Me.GetTextBox04().Location = New System.Drawing.Point(169, 32)
        Me.GetTextBox04().Name = "objPanel_Datos_Hoja_VORSA"
        Me.GetTextBox04().Size = New System.Drawing.Size(291, 20)
        Me.GetTextBox04().TabIndex = 1
        Me.GetTextBox04().Tag = String.Empty
        '
        'Label2
        '
        Me.GetLabel13().Location = New System.Drawing.Point(6, 33)
        ' This caption and the one below follow the 157-pixel, right-aligned pattern used
        ' elsewhere. Only lblDDBBMM changes the font, to Arial Narrow at 8.25 points, regular.
        Me.GetLabel13().Name = "Label2"
        Me.GetLabel13().Size = New System.Drawing.Size(157, 16)
        Me.GetLabel13().TabIndex = 2
        Me.GetLabel13().Text = "Hoja VORSA"
        Me.GetLabel13().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDDBBMM
        '
        Me.GetLabel14().Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel14().Location = New System.Drawing.Point(6, 7)
        Me.GetLabel14().Name = "lblDDBBMM"
        Me.GetLabel14().Size = New System.Drawing.Size(157, 16)
        Me.GetLabel14().TabIndex = 0
        Me.GetLabel14().Tag = String.Empty
        Me.GetLabel14().Text = "Facturar a"
        Me.GetLabel14().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox05
        '
        Me.GetTextBox05().Location = New System.Drawing.Point(169, 6)
        Me.GetTextBox05().Name = StringDecoder.GetString(-943647730)
        Me.GetTextBox05().Size = New System.Drawing.Size(291, 20)
        ' Tab index 0 puts this box at y 6 ahead of TextBox04 at y 32 within this panel.
        Me.GetTextBox05().TabIndex = 0
        Me.GetTextBox05().Tag = String.Empty
        '
        'lblBBDMM
        '
        Me.GetConclusionEditor().BackColor = System.Drawing.Color.Transparent
        Me.GetConclusionEditor().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetConclusionEditor().Fecha = New Date(CType(0, Long))
        Me.GetConclusionEditor().Location = New System.Drawing.Point(0, 0)
        Me.GetConclusionEditor().MinimumSize = New System.Drawing.Size(0, 24)
        Me.GetConclusionEditor().Name = "lblBBDMM"
        Me.GetConclusionEditor().Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.GetConclusionEditor().Size = New System.Drawing.Size(515, 24)
        Me.GetConclusionEditor().TabIndex = 27
        '
        'chkBBDMM
        '
        Me.GetFolioDocumento().AutoSize = True
        Me.GetFolioDocumento().BackColor = System.Drawing.SystemColors.Window
        Me.GetFolioDocumento().Dock = System.Windows.Forms.DockStyle.Right
        ' The integer 0 is converted to the dcEstadoSurtido enumeration, so the initial state is
        ' whichever member has the value 0. Folio and IndiceFolio also start at 0, and Serie
        ' starts empty.
        Me.GetFolioDocumento().EstadoSurtido = CType(0, DrataLor.Estructuras.dcEstadoSurtido)
        Me.GetFolioDocumento().Folio = CType(0, Long)
        Me.GetFolioDocumento().IndiceFolio = CType(0, Long)
        Me.GetFolioDocumento().Location = New System.Drawing.Point(515, 0)
        Me.GetFolioDocumento().MinimumSize = New System.Drawing.Size(0, 82)
        Me.GetFolioDocumento().Name = "chkBBDMM"
        Me.GetFolioDocumento().Serie = String.Empty
        Me.GetFolioDocumento().Size = New System.Drawing.Size(159, 82)
        Me.GetFolioDocumento().TabIndex = 20
        ' TabStop False keeps keyboard focus from landing on the folio control when the user tabs
        ' through the form.
        Me.GetFolioDocumento().TabStop = False
        '
        'objbarMenu
        '
        Me.GetToolStrip().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GetToolStrip().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GetToolStrip().Location = New System.Drawing.Point(0, 13)
        Me.GetToolStrip().Name = "objbarMenu"
        Me.GetToolStrip().ShowItemToolTips = False
        Me.GetToolStrip().Size = New System.Drawing.Size(784, 25)
        Me.GetToolStrip().TabIndex = 16
        '
        'obxPanel_Firma_JefeServicio
        '
        Me.GetSecondaryPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetSecondaryPanel().Controls.Add(Me.GetPrimaryDetailGrid())
        Me.GetSecondaryPanel().Location = New System.Drawing.Point(779, 81)
        Me.GetSecondaryPanel().Name = StringDecoder.GetString(-943684837)
        Me.GetSecondaryPanel().Size = New System.Drawing.Size(200, 100)
        Me.GetSecondaryPanel().TabIndex = 27
        '
        'objFirmaJefeServicio
        '
        Me.GetPrimaryDetailGrid().BackColor = System.Drawing.Color.White
        Me.GetPrimaryDetailGrid().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPrimaryDetailGrid().Location = New System.Drawing.Point(0, 0)
        Me.GetPrimaryDetailGrid().Name = "objFirmaJefeServicio"
        Me.GetPrimaryDetailGrid().Size = New System.Drawing.Size(198, 98)
        Me.GetPrimaryDetailGrid().TabIndex = 0
        '
        'obxPanel_Firma_Analista
        '
        Me.GetDetailPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetDetailPanel().Controls.Add(Me.GetSecondaryDetailGrid())
        ' At x 769, this panel shows 15 pixels inside the 784-pixel client width before the rest
        ' runs past the right edge.
        Me.GetDetailPanel().Location = New System.Drawing.Point(769, 352)
        Me.GetDetailPanel().Name = StringDecoder.GetString(-943684803)
        Me.GetDetailPanel().Size = New System.Drawing.Size(200, 100)
        Me.GetDetailPanel().TabIndex = 25
        '
        'objFirmaAnalista
        '
        Me.GetSecondaryDetailGrid().BackColor = System.Drawing.Color.White
        Me.GetSecondaryDetailGrid().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetSecondaryDetailGrid().Location = New System.Drawing.Point(0, 0)
        Me.GetSecondaryDetailGrid().Name = "objFirmaAnalista"
        Me.GetSecondaryDetailGrid().Size = New System.Drawing.Size(198, 98)
        Me.GetSecondaryDetailGrid().TabIndex = 0
        '
        'obxPanel_Firma_Orden_Trabajo
        '
        Me.GetFooterPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetFooterPanel().Controls.Add(Me.GetTertiaryDetailGrid())
        ' At x 756, this panel shows 28 pixels inside the client width. Its grid fills it the same
        ' way as in the other two signature panels.
        Me.GetFooterPanel().Location = New System.Drawing.Point(756, 215)
        Me.GetFooterPanel().Name = StringDecoder.GetString(-943684102)
        Me.GetFooterPanel().Size = New System.Drawing.Size(200, 100)
        Me.GetFooterPanel().TabIndex = 26
        '
        'TertiaryDetailGrid
        '
        Me.GetTertiaryDetailGrid().BackColor = System.Drawing.Color.White
        Me.GetTertiaryDetailGrid().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetTertiaryDetailGrid().Location = New System.Drawing.Point(0, 0)
        Me.GetTertiaryDetailGrid().Name = StringDecoder.GetString(-943639546)
        Me.GetTertiaryDetailGrid().Size = New System.Drawing.Size(198, 98)
        Me.GetTertiaryDetailGrid().TabIndex = 0
        '
        'objTiempoFirmaOrdenTrabajo
        '
        Me.GetRefreshTimer().Interval = 1000
        '
        'frm_atConclusionOrdenTrabajo
        '
        Me.ClientSize = New System.Drawing.Size(784, 621)
        ' Only five controls are added directly to the form: the three signature panels, the
        ' toolbar and the main bordered panel. Everything else hangs inside Panel01.
        Me.Controls.Add(Me.GetSecondaryPanel())
        Me.Controls.Add(Me.GetDetailPanel())
        Me.Controls.Add(Me.GetFooterPanel())
        Me.Controls.Add(Me.GetToolStrip())
        Me.Controls.Add(Me.GetPanel01())
        ' FixedSingle prevents the user from resizing the window, which keeps the absolute
        ' positions above valid. MinimizeBox False also removes the minimize button.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimizeBox = False
        Me.Name = "frm_atConclusionOrdenTrabajo"
        ' Each SetChildIndex call moves a control to position 0, so the last call wins. The final
        ' order from front to back is accBoton, SecondaryPanel, DetailPanel, FooterPanel, the
        ' toolbar, then Panel01. Where any of them overlap, the earlier ones in that list draw on
        ' top.
        Me.Controls.SetChildIndex(Me.GetPanel01(), 0)
        Me.Controls.SetChildIndex(Me.GetToolStrip(), 0)
        Me.Controls.SetChildIndex(Me.GetFooterPanel(), 0)
        Me.Controls.SetChildIndex(Me.GetDetailPanel(), 0)
        Me.Controls.SetChildIndex(Me.GetSecondaryPanel(), 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        ' ResumeLayout(False) turns layout back on without running it. The PerformLayout calls
        ' that follow force a pass on the panels whose size depends on auto-sized or docked
        ' children.
        Me.GetPanel01().ResumeLayout(False)
        Me.GetPanel02().ResumeLayout(False)
        ' Panel02 needs an immediate layout pass so its Fill child and its AutoSize child get
        ' their final 448 and 69-pixel split.
        Me.GetPanel02().PerformLayout()
        Me.GetPanel03().ResumeLayout(False)
        Me.GetPanel03().PerformLayout()
        Me.GetPanel04().ResumeLayout(False)
        Me.GetPanel05().ResumeLayout(False)
        ' Running layout on Panel05 recomputes its stacked height from its four top-docked
        ' sections. That height decides where the hidden observations block begins.
        Me.GetPanel05().PerformLayout()
        Me.GetTotalsPanel().ResumeLayout(False)
        Me.GetPanel06().ResumeLayout(False)
        Me.GetPanel16().ResumeLayout(False)
        Me.GetPanel16().PerformLayout()
        Me.GetPanel10().ResumeLayout(False)
        Me.GetPanel08().ResumeLayout(False)
        Me.GetPanel08().PerformLayout()
        Me.GetPanel11().ResumeLayout(False)
        Me.GetPanel11().PerformLayout()
        Me.GetPanel12().ResumeLayout(False)
        Me.GetPanel14().ResumeLayout(False)
        Me.GetPanel13().ResumeLayout(False)
        Me.GetPanel07().ResumeLayout(False)
        ' Panel07's pass applies the right-docked folio control first, then stacks the date
        ' display and the hidden block in the remaining 515 pixels.
        Me.GetPanel07().PerformLayout()
        Me.GetPanel15().ResumeLayout(False)
        Me.GetPanel15().PerformLayout()
        Me.GetSecondaryPanel().ResumeLayout(False)
        Me.GetDetailPanel().ResumeLayout(False)
        Me.GetFooterPanel().ResumeLayout(False)
        ' The form is resumed last. Its own PerformLayout then settles the top-level controls
        ' after every nested panel has already been laid out.
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
