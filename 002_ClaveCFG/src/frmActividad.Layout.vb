' Builds the activity form's whole control tree in one pass: it creates the controls it owns,
' suspends layout on each new panel, sets geometry, tab order and decoded names, captions and
' tags, nests controls into panels, adds the panels to the form, fixes their z-order and resumes
' layout. Below a top block and toolStrip2, the form stacks many full-area panels that all start
' hidden, and eighteen of them are named from one shared decoded prefix plus an acTipoActividad
' number. The underscore-prefixed controls are positioned and added here but never created, so
' they must already exist before this method runs.
Partial Public Class frmActividad
    Inherits frmDatos

    ''' <summary>
    ''' Step Into from a caller passes over this method rather than walking through its long run of
    ''' property assignments.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub InitializeLayout()
        ' Every control this method owns is constructed in this block before any property is set,
        ' because the Controls.Add and Columns.AddRange calls further down name controls whose own
        ' settings come later. If a New were moved below the Controls.Add that uses it, that call
        ' would receive Nothing, which ControlCollection.Add ignores, and the instance created
        ' afterwards would never be placed in its container.
        Me.pnlSuperior = New System.Windows.Forms.Panel
        Me.pnlSuperiorLinea1 = New System.Windows.Forms.Panel
        Me.txtIdAlterno = New System.Windows.Forms.TextBox
        Me.lblIdAlterno = New System.Windows.Forms.Label
        Me.pnlLibro = New System.Windows.Forms.Panel
        ' reportViewer is the only control created here that is not a System.Windows.Forms type.
        ' Besides the usual Control properties, it receives its own CodigoHTMLBin and TipoMensaje
        ' settings where pnlLibro's children are configured.
        Me.reportViewer = New DrataLor.ocxHTML
        Me.reportPanel = New System.Windows.Forms.Panel
        Me.archiveCheck = New System.Windows.Forms.CheckBox
        Me.pnlContenidoCampo = New System.Windows.Forms.Panel
        Me.pnlCampoAmbito = New System.Windows.Forms.Panel
        Me.nameLabel2 = New System.Windows.Forms.Label
        Me.saveButton = New System.Windows.Forms.Button
        Me.nameTextBox = New System.Windows.Forms.TextBox
        Me.optCampoContenido = New System.Windows.Forms.RadioButton
        Me.optCampoCampo = New System.Windows.Forms.RadioButton
        Me.optCampoLibro = New System.Windows.Forms.RadioButton
        Me.searchTextBox = New System.Windows.Forms.TextBox
        Me.txtCampoClaveCampo = New System.Windows.Forms.TextBox
        Me.searchLabel = New System.Windows.Forms.Label
        Me.lblCampoCampo = New System.Windows.Forms.Label
        Me.lblCampoNivelEducativo = New System.Windows.Forms.Label
        Me.cmdCampoNivelEducativo = New System.Windows.Forms.Button
        Me.lblCampoAniosEscolaresDisponibles = New System.Windows.Forms.Label
        Me.lvwCampoNivelEducativo = New System.Windows.Forms.ListView
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.cmdCampoAniosEscolares = New System.Windows.Forms.Button
        Me.lblCampoAniosEscolar = New System.Windows.Forms.Label
        Me.cmdCampoSubCampo = New System.Windows.Forms.Button
        Me.reminderCheck = New System.Windows.Forms.CheckBox
        Me.lvwCampoAniosEscolares = New System.Windows.Forms.ListView
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.mnuCampoMultimodal = New System.Windows.Forms.Panel
        Me.cmdCampoMMRecurso = New System.Windows.Forms.Button
        Me.cmdCampoMMMedio = New System.Windows.Forms.Button
        Me.cmdCampoMMTextoAdaptado = New System.Windows.Forms.Button
        Me.lvwCampoMultimodal = New System.Windows.Forms.ListView
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.lblCampoMultiModal = New System.Windows.Forms.Label
        Me.chkCampoMultiModalRecurso = New System.Windows.Forms.CheckBox
        Me.chkCampoMultiModalMedio = New System.Windows.Forms.CheckBox
        Me.lblCampoOrden = New System.Windows.Forms.Label
        Me.lblCampoClaveCampo = New System.Windows.Forms.Label
        Me.txtCampoTipo = New System.Windows.Forms.TextBox
        Me.cmdCampoMMAsepto = New System.Windows.Forms.Button
        Me.lblCampoTipo = New System.Windows.Forms.Label
        Me.txtCampoJustificacion = New System.Windows.Forms.TextBox
        Me.lblCampoDescripcion = New System.Windows.Forms.Label
        Me.pnlCampoContenedor = New System.Windows.Forms.Panel
        Me.optCampoOrden = New System.Windows.Forms.RadioButton
        Me.optCampoNivel = New System.Windows.Forms.RadioButton
        Me.optCamposRef = New System.Windows.Forms.RadioButton
        Me.PnlGrado = New System.Windows.Forms.Panel
        Me.summaryPanel = New System.Windows.Forms.Panel
        Me.lblGradoResumen = New System.Windows.Forms.Label
        Me.lvwGradoResumen = New System.Windows.Forms.ListView
        Me.colGradoResumen = New System.Windows.Forms.ColumnHeader
        Me.cmdGradoResumen1 = New System.Windows.Forms.Button
        Me.cmdGradoResumen2 = New System.Windows.Forms.Button
        Me.summaryCheck = New System.Windows.Forms.CheckBox
        Me.chkGrado3 = New System.Windows.Forms.CheckBox
        Me.chkGrado4 = New System.Windows.Forms.CheckBox
        Me.chkGrado2 = New System.Windows.Forms.CheckBox
        Me.chkGrado1 = New System.Windows.Forms.CheckBox
        Me.cmdGrado4 = New System.Windows.Forms.Button
        Me.cmdGrado3 = New System.Windows.Forms.Button
        Me.cmdGrado2 = New System.Windows.Forms.Button
        Me.cmdGrado1 = New System.Windows.Forms.Button
        Me.lvwPropositosCAlternativas = New System.Windows.Forms.ListView
        Me.colPropositosCAlternativas = New System.Windows.Forms.ColumnHeader
        Me.lblPropositosCClaveAlternativa = New System.Windows.Forms.Label
        Me.lblPropositosCTipoAlternativa = New System.Windows.Forms.Label
        Me.cmdAyuda = New System.Windows.Forms.Button
        Me.pnlPropositosC = New System.Windows.Forms.Panel
        Me.deleteButton = New System.Windows.Forms.Button
        Me.refreshButton = New System.Windows.Forms.Button
        Me.cancelButton = New System.Windows.Forms.Button
        Me.cmdPropositosCSugerencia1 = New System.Windows.Forms.Button
        Me.cmdPropositosCSugerencia2 = New System.Windows.Forms.Button
        Me.lvwPropositosCSugerencia = New System.Windows.Forms.ListView
        Me.colPropositosCSugerencia = New System.Windows.Forms.ColumnHeader
        Me.lblPropositosCSugerencia = New System.Windows.Forms.Label
        Me.txtPropositosCTexto = New System.Windows.Forms.TextBox
        Me.lblPropositosCTexto = New System.Windows.Forms.Label
        Me.cmdPropositosCRubroEvaluacion = New System.Windows.Forms.Button
        Me.lvwPropositosCRubroEvaluacion = New System.Windows.Forms.ListView
        Me.colPropositosCRubroEvaluacion = New System.Windows.Forms.ColumnHeader
        Me.lblPropositosCRubroEvaluacion = New System.Windows.Forms.Label
        Me.pnlPropositosCCanales = New System.Windows.Forms.Panel
        Me.txtPropositosCDescripcion = New System.Windows.Forms.TextBox
        Me.lblPropositosCDescripcionA = New System.Windows.Forms.Label
        Me.lvwCamposTema = New System.Windows.Forms.ListView
        Me.ColumnHeader79 = New System.Windows.Forms.ColumnHeader
        Me.lblGradoEscala = New System.Windows.Forms.Label
        Me.cmdPropositosCEscaladegraduacion = New System.Windows.Forms.Button
        Me.cmdPropositosCCriteriosdegraduacion = New System.Windows.Forms.Button
        Me.pnlAmbitos = New System.Windows.Forms.Panel
        Me.pnPropositosCAmbito = New System.Windows.Forms.Panel
        Me.optPropositosCOpcionContenido = New System.Windows.Forms.RadioButton
        Me.optPropositosCOpcionCampo = New System.Windows.Forms.RadioButton
        Me.lblPropositosCAmbito = New System.Windows.Forms.Label
        Me.pnlActividadFiltro = New System.Windows.Forms.Panel
        Me.filterPanel = New System.Windows.Forms.Panel
        Me.filterAllRadio = New System.Windows.Forms.RadioButton
        Me.filterActiveRadio = New System.Windows.Forms.RadioButton
        Me.filterLabel = New System.Windows.Forms.Label
        Me.cmdActividad = New System.Windows.Forms.Button
        Me.activityList = New System.Windows.Forms.ListView
        Me.activityListColumn = New System.Windows.Forms.ColumnHeader
        Me.titleLabel = New System.Windows.Forms.Label
        Me.pnlActividadEstado = New System.Windows.Forms.Panel
        Me.cmdActividadEstado = New System.Windows.Forms.Button
        Me.lvwActEstado = New System.Windows.Forms.ListView
        Me.ColumnHeader36 = New System.Windows.Forms.ColumnHeader
        Me.lblEstado = New System.Windows.Forms.Label
        Me.headerPanel = New System.Windows.Forms.Panel
        Me.primaryButton = New System.Windows.Forms.Button
        Me.detailList = New System.Windows.Forms.ListView
        Me.detailColumn = New System.Windows.Forms.ColumnHeader
        Me.detailLabel = New System.Windows.Forms.Label
        Me.optionsPanel = New System.Windows.Forms.Panel
        Me.rangePanel = New System.Windows.Forms.Panel
        Me.rangeDailyRadio = New System.Windows.Forms.RadioButton
        Me.rangeWeeklyRadio = New System.Windows.Forms.RadioButton
        Me.rangeLabel = New System.Windows.Forms.Label
        Me.detailPanel = New System.Windows.Forms.Panel
        Me.reminderList = New System.Windows.Forms.ListView
        Me.reminderColumn = New System.Windows.Forms.ColumnHeader
        Me.durationLabel = New System.Windows.Forms.Label
        Me.durationTextBox = New System.Windows.Forms.TextBox
        Me.statusLabel = New System.Windows.Forms.Label
        Me.toolStrip2 = New System.Windows.Forms.ToolStrip
        Me.footerPanel = New System.Windows.Forms.Panel
        Me.buttonPanel = New System.Windows.Forms.Panel
        Me.sortAscRadio = New System.Windows.Forms.RadioButton
        Me.sortDescRadio = New System.Windows.Forms.RadioButton
        Me.sortLabel = New System.Windows.Forms.Label
        Me.searchPanel = New System.Windows.Forms.Panel
        Me.toolbarPanel = New System.Windows.Forms.Panel
        Me.clearButton = New System.Windows.Forms.Button
        Me.optionsList = New System.Windows.Forms.ListBox
        Me.noteTextBox = New System.Windows.Forms.TextBox
        Me.descriptionText = New System.Windows.Forms.TextBox
        Me.codeLabel = New System.Windows.Forms.Label
        Me.nameLabel = New System.Windows.Forms.Label
        Me.descriptionLabel = New System.Windows.Forms.Label
        Me.acceptButton = New System.Windows.Forms.Button
        Me.cancelButton2 = New System.Windows.Forms.Button
        Me.itemsList = New System.Windows.Forms.ListView
        Me.columnHeader = New System.Windows.Forms.ColumnHeader
        ' Layout is suspended on each of the 25 panels created in this method, so the many
        ' Location, Size, Dock and Controls.Add changes below do not each start a layout pass.
        ' Each of these panels is paired with a ResumeLayout(False) at the end. A panel left
        ' suspended would keep deferring docking and AutoSize for its children.
        Me.pnlSuperior.SuspendLayout()
        Me.pnlSuperiorLinea1.SuspendLayout()
        Me.pnlLibro.SuspendLayout()
        Me.reportPanel.SuspendLayout()
        Me.pnlContenidoCampo.SuspendLayout()
        Me.pnlCampoAmbito.SuspendLayout()
        Me.mnuCampoMultimodal.SuspendLayout()
        Me.pnlCampoContenedor.SuspendLayout()
        Me.PnlGrado.SuspendLayout()
        Me.summaryPanel.SuspendLayout()
        Me.pnlPropositosC.SuspendLayout()
        Me.pnlPropositosCCanales.SuspendLayout()
        Me.pnlAmbitos.SuspendLayout()
        Me.pnPropositosCAmbito.SuspendLayout()
        Me.pnlActividadFiltro.SuspendLayout()
        Me.filterPanel.SuspendLayout()
        Me.pnlActividadEstado.SuspendLayout()
        Me.headerPanel.SuspendLayout()
        Me.optionsPanel.SuspendLayout()
        Me.rangePanel.SuspendLayout()
        Me.detailPanel.SuspendLayout()
        Me.footerPanel.SuspendLayout()
        Me.buttonPanel.SuspendLayout()
        Me.searchPanel.SuspendLayout()
        Me.toolbarPanel.SuspendLayout()
        ' The form is suspended last and resumed last. Its own docking pass, which places
        ' toolStrip2 and the full-area panels, therefore runs once, after every panel inside it
        ' has been set up.
        Me.SuspendLayout()
        '
        'pnlSuperior
        '
        Me.pnlSuperior.BackColor = System.Drawing.SystemColors.Window
        ' The panel is undocked and bordered: its (531, 28) location and 604 by 158 size are
        ' absolute and, with the default top-left anchor, stay fixed when the form is resized. The
        ' FixedSingle border takes one pixel on each side, which is why pnlSuperiorLinea1, docked
        ' inside it, is given 602 rather than 604.
        Me.pnlSuperior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSuperior.Controls.Add(Me.pnlSuperiorLinea1)
        Me.pnlSuperior.Location = New System.Drawing.Point(531, 28)
        Me.pnlSuperior.Name = StringDecoder.Decode(-2072616424)
        Me.pnlSuperior.Size = New System.Drawing.Size(604, 158)
        Me.pnlSuperior.TabIndex = 0
        '
        'pnlSuperiorLinea1
        '
        Me.pnlSuperiorLinea1.AutoSize = True
        ' Docked Top with AutoSize on, its width tracks pnlSuperior while its height grows to
        ' enclose its children. _ctrReferencia alone reaches y 84 + 20 = 104, well past the 40 set
        ' here, and the bottom-only padding keeps a 5-pixel margin under the lowest child.
        Me.pnlSuperiorLinea1.BackColor = System.Drawing.SystemColors.Window
        Me.pnlSuperiorLinea1.Controls.Add(Me.txtIdAlterno)
        Me.pnlSuperiorLinea1.Controls.Add(Me.lblIdAlterno)
        ' _ctrMensualidad, _ctrMensualizable, _ctrComercializable and _ctrReferencia are added and
        ' positioned here but never created in this method, so they must already hold instances
        ' when InitializeLayout runs. Setting Location on Nothing a few statements later would
        ' throw NullReferenceException.
        Me.pnlSuperiorLinea1.Controls.Add(Me._ctrMensualidad)
        Me.pnlSuperiorLinea1.Controls.Add(Me._ctrMensualizable)
        Me.pnlSuperiorLinea1.Controls.Add(Me._ctrComercializable)
        Me.pnlSuperiorLinea1.Controls.Add(Me._ctrReferencia)
        Me.pnlSuperiorLinea1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSuperiorLinea1.Location = New System.Drawing.Point(0, 0)
        Me.pnlSuperiorLinea1.Name = StringDecoder.Decode(-2072616437)
        Me.pnlSuperiorLinea1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.pnlSuperiorLinea1.Size = New System.Drawing.Size(602, 40)
        Me.pnlSuperiorLinea1.TabIndex = 0
        '
        'txtIdAlterno
        '
        Me.txtIdAlterno.Location = New System.Drawing.Point(169, 12)
        Me.txtIdAlterno.Name = StringDecoder.Decode(-2072616324)
        ' 339 is the width used for nearly every input box and list on this form. From x 169 it
        ' ends at 508, and the 27-pixel side buttons elsewhere start at 513 or 514, just past that
        ' edge.
        Me.txtIdAlterno.Size = New System.Drawing.Size(339, 20)
        Me.txtIdAlterno.TabIndex = 0
        ' Many inputs receive a decoded Tag string like this one; this method only stores these
        ' tags and never reads them back.
        Me.txtIdAlterno.Tag = StringDecoder.Decode(-2072616346)
        '
        'lblIdAlterno
        '
        Me.lblIdAlterno.Location = New System.Drawing.Point(3, 15)
        Me.lblIdAlterno.Name = StringDecoder.Decode(-2072616362)
        ' Captions on this form are 160 wide with right-aligned text. Starting at x 3, this one
        ' ends at 163, six pixels left of the box at 169, so its text sits against its input
        ' whatever its length.
        Me.lblIdAlterno.Size = New System.Drawing.Size(160, 15)
        Me.lblIdAlterno.TabIndex = 0
        Me.lblIdAlterno.Text = StringDecoder.Decode(-2072616263)
        Me.lblIdAlterno.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_ctrMensualidad, _ctrMensualizable, _ctrComercializable, _ctrReferencia
        '
        Me._ctrMensualidad.Location = New System.Drawing.Point(169, 38)
        Me._ctrMensualidad.TabIndex = 1
        ' The first three form one column at x 169, 23 pixels apart (38, 61, 84), in line with
        ' txtIdAlterno. _ctrReferencia shares the third row at x 290 and, at 218 wide, ends at
        ' 508, the same right edge as txtIdAlterno (169 + 339). Their tab indexes 1 to 4 follow
        ' txtIdAlterno at 0.
        Me._ctrMensualizable.Location = New System.Drawing.Point(169, 61)
        Me._ctrMensualizable.TabIndex = 2
        Me._ctrComercializable.Location = New System.Drawing.Point(169, 84)
        Me._ctrComercializable.TabIndex = 3
        Me._ctrReferencia.Location = New System.Drawing.Point(290, 84)
        Me._ctrReferencia.Size = New System.Drawing.Size(218, 20)
        Me._ctrReferencia.TabIndex = 4
        '
        'pnlLibro
        '
        ' This and the other per-type panels carry the name LoadActivity looks a type's panel up
        ' by: the same hidden prefix and the type's number.
        Me.pnlLibro.Controls.Add(Me.reportViewer)
        ' Docking runs from the last-added child back to the first: _crosswordTextBox (Top) takes
        ' the upper strip, _lettersList (Right, 150 wide) the right edge under it, reportPanel
        ' (Top) the next strip of what remains, and reportViewer (Fill), added first, gets the
        ' rest. Reordering these Add calls changes which child claims space first.
        Me.pnlLibro.Controls.Add(Me.reportPanel)
        Me.pnlLibro.Controls.Add(Me._lettersList)
        Me.pnlLibro.Controls.Add(Me._crosswordTextBox)
        Me.pnlLibro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLibro.Location = New System.Drawing.Point(0, 52)
        ' Despite its name, pnlLibro is the panel for acTipoActividad.Crucigrama. CByte converts
        ' the enum value to a Byte and & appends its decimal digits to the decoded prefix, so a
        ' type valued 12 would produce the prefix followed by "12". A value outside 0 to 255 would
        ' make CByte throw OverflowException while the form is being built.
        Me.pnlLibro.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.Crucigrama)
        ' With 10 pixels of padding left, right and bottom, the docked children share a 644 by 450
        ' area inside the 664 by 460 panel, which is where the 644 widths of reportPanel and
        ' reportViewer come from. Once _lettersList takes its 150 on the right, those two are left
        ' 494 wide.
        Me.pnlLibro.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnlLibro.Size = New System.Drawing.Size(664, 460)
        Me.pnlLibro.TabIndex = 2
        ' The panel starts hidden, as do all the full-area panels on this form; this method never
        ' makes any of them visible.
        Me.pnlLibro.Visible = False
        '
        'reportViewer
        '
        Me.reportViewer.CodigoHTMLBin = Nothing
        Me.reportViewer.Dock = System.Windows.Forms.DockStyle.Fill
        ' The starting geometry mirrors the docking: y 333 is reportPanel's height, and 117 is 460
        ' - 333 - 10 for the bottom padding. Fill recomputes both when pnlLibro lays out, so the
        ' viewer shrinks whenever reportPanel or _crosswordTextBox grows.
        Me.reportViewer.Location = New System.Drawing.Point(10, 333)
        Me.reportViewer.Name = StringDecoder.Decode(-2072616293)
        Me.reportViewer.Size = New System.Drawing.Size(644, 117)
        Me.reportViewer.TabIndex = 11
        Me.reportViewer.TipoMensaje = CType(0, Byte)
        '
        'reportPanel
        '
        Me.reportPanel.AutoSize = True
        ' None of reportPanel's children docks, so the order of these Add calls only sets which
        ' control is drawn over which. Tab order comes from TabIndex: the key box (0), the list at
        ' y 29 (1) and its two buttons (2, 3), searchTextBox (4), the one-row list (5), its button
        ' and reminderCheck (both 6), archiveCheck (7) and the option group (8).
        Me.reportPanel.Controls.Add(Me.archiveCheck)
        Me.reportPanel.Controls.Add(Me.pnlContenidoCampo)
        Me.reportPanel.Controls.Add(Me.searchTextBox)
        Me.reportPanel.Controls.Add(Me.txtCampoClaveCampo)
        Me.reportPanel.Controls.Add(Me.searchLabel)
        Me.reportPanel.Controls.Add(Me.lblCampoCampo)
        Me.reportPanel.Controls.Add(Me.lblCampoNivelEducativo)
        Me.reportPanel.Controls.Add(Me.cmdCampoNivelEducativo)
        Me.reportPanel.Controls.Add(Me.lblCampoAniosEscolaresDisponibles)
        Me.reportPanel.Controls.Add(Me.lvwCampoNivelEducativo)
        Me.reportPanel.Controls.Add(Me.cmdCampoAniosEscolares)
        Me.reportPanel.Controls.Add(Me.lblCampoAniosEscolar)
        Me.reportPanel.Controls.Add(Me.cmdCampoSubCampo)
        Me.reportPanel.Controls.Add(Me.reminderCheck)
        Me.reportPanel.Controls.Add(Me.lvwCampoAniosEscolares)
        Me.reportPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.reportPanel.Location = New System.Drawing.Point(10, 0)
        Me.reportPanel.Name = StringDecoder.Decode(-2072616311)
        ' AutoSize with Dock Top lets only the height follow the children. The lowest one,
        ' pnlContenidoCampo, ends at 231 + 99 = 330, inside the 333 given here. Any height this
        ' panel gains is taken from reportViewer below it.
        Me.reportPanel.Size = New System.Drawing.Size(644, 333)
        Me.reportPanel.TabIndex = 10
        '
        'archiveCheck
        '
        Me.archiveCheck.AutoSize = True
        ' The checkbox sits one 23-pixel row under reminderCheck (185 + 23 = 208) on the input
        ' column at x 158. AutoSize lets the decoded caption decide the real width, so 170 is only
        ' a starting value.
        Me.archiveCheck.Location = New System.Drawing.Point(158, 208)
        Me.archiveCheck.Name = StringDecoder.Decode(-2072616194)
        Me.archiveCheck.Size = New System.Drawing.Size(170, 17)
        Me.archiveCheck.TabIndex = 7
        Me.archiveCheck.Tag = StringDecoder.Decode(-2072616229)
        Me.archiveCheck.Text = StringDecoder.Decode(-2072616245)
        Me.archiveCheck.UseVisualStyleBackColor = True
        '
        'pnlContenidoCampo
        '
        Me.pnlContenidoCampo.Controls.Add(Me.pnlCampoAmbito)
        ' The three radio buttons share this panel and so form one exclusive group, where checking
        ' one clears the others. pnlCampoAmbito, added to the same panel, holds no radio buttons
        ' and takes no part in the grouping.
        Me.pnlContenidoCampo.Controls.Add(Me.optCampoContenido)
        Me.pnlContenidoCampo.Controls.Add(Me.optCampoCampo)
        Me.pnlContenidoCampo.Controls.Add(Me.optCampoLibro)
        Me.pnlContenidoCampo.Location = New System.Drawing.Point(158, 231)
        Me.pnlContenidoCampo.Name = StringDecoder.Decode(-2072609491)
        Me.pnlContenidoCampo.Size = New System.Drawing.Size(574, 99)
        Me.pnlContenidoCampo.TabIndex = 8
        Me.pnlContenidoCampo.Tag = StringDecoder.Decode(-2072609520)
        '
        'pnlCampoAmbito
        '
        Me.pnlCampoAmbito.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCampoAmbito.Controls.Add(Me.nameLabel2)
        Me.pnlCampoAmbito.Controls.Add(Me.saveButton)
        Me.pnlCampoAmbito.Controls.Add(Me.nameTextBox)
        ' The box is placed at x 223, right of the radio column whose widest option,
        ' optCampoLibro, ends at 3 + 190 = 193. It starts hidden, so its label, text box and
        ' button stay invisible until something sets Visible on it.
        Me.pnlCampoAmbito.Location = New System.Drawing.Point(223, 5)
        Me.pnlCampoAmbito.Name = StringDecoder.Decode(-2072609536)
        Me.pnlCampoAmbito.Size = New System.Drawing.Size(339, 74)
        Me.pnlCampoAmbito.TabIndex = 5
        Me.pnlCampoAmbito.Visible = False
        '
        'nameLabel2
        '
        Me.nameLabel2.Location = New System.Drawing.Point(4, 4)
        Me.nameLabel2.Name = StringDecoder.Decode(-2072609420)
        Me.nameLabel2.Size = New System.Drawing.Size(286, 13)
        Me.nameLabel2.TabIndex = 0
        Me.nameLabel2.Text = StringDecoder.Decode(-2072609445)
        ' Unlike the side captions, this label sits above its text box (y 4 against 20) and is
        ' left-aligned, spanning most of the bordered box.
        Me.nameLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'saveButton
        '
        Me.saveButton.BackColor = System.Drawing.Color.White
        Me.saveButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.saveButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.saveButton.ForeColor = System.Drawing.Color.Black
        Me.saveButton.Location = New System.Drawing.Point(7, 46)
        Me.saveButton.Name = StringDecoder.Decode(-2072609360)
        Me.saveButton.Size = New System.Drawing.Size(121, 23)
        Me.saveButton.TabIndex = 2
        Me.saveButton.Text = StringDecoder.Decode(-2072609384)
        ' The button is flat with a black border on white. UseVisualStyleBackColor is False so the
        ' white BackColor is painted instead of the themed button face; the side buttons elsewhere
        ' use the same False setting so their Control colour is actually drawn.
        Me.saveButton.UseVisualStyleBackColor = False
        '
        'nameTextBox
        '
        Me.nameTextBox.Location = New System.Drawing.Point(7, 20)
        ' MaxLength stops typing and pasting past 30 characters, but text assigned through the
        ' Text property in code is not cut to that limit.
        Me.nameTextBox.MaxLength = 30
        Me.nameTextBox.Name = StringDecoder.Decode(-2072609405)
        Me.nameTextBox.Size = New System.Drawing.Size(307, 20)
        Me.nameTextBox.TabIndex = 0
        Me.nameTextBox.Tag = ""
        '
        'optCampoContenido
        '
        Me.optCampoContenido.AutoSize = True
        ' The options stack 23 pixels apart at y 2, 25 and 48. Their tab indexes 0, 1, 2 follow
        ' that vertical order, not the order they were added to the panel.
        Me.optCampoContenido.Location = New System.Drawing.Point(3, 48)
        Me.optCampoContenido.Name = StringDecoder.Decode(-2072609304)
        Me.optCampoContenido.Size = New System.Drawing.Size(158, 17)
        Me.optCampoContenido.TabIndex = 2
        Me.optCampoContenido.TabStop = True
        Me.optCampoContenido.Text = StringDecoder.Decode(-2072609313)
        Me.optCampoContenido.UseVisualStyleBackColor = True
        '
        'optCampoCampo
        '
        Me.optCampoCampo.AutoSize = True
        ' optCampoCampo is the only control in this method that starts checked. This group
        ' therefore opens with its top option selected, while every other radio group on the form
        ' starts with none.
        Me.optCampoCampo.Checked = True
        Me.optCampoCampo.Location = New System.Drawing.Point(3, 2)
        Me.optCampoCampo.Name = StringDecoder.Decode(-2072609741)
        Me.optCampoCampo.Size = New System.Drawing.Size(65, 17)
        Me.optCampoCampo.TabIndex = 0
        Me.optCampoCampo.TabStop = True
        Me.optCampoCampo.Text = StringDecoder.Decode(-2072609754)
        Me.optCampoCampo.UseVisualStyleBackColor = True
        '
        'optCampoLibro
        '
        Me.optCampoLibro.AutoSize = True
        Me.optCampoLibro.Location = New System.Drawing.Point(3, 25)
        Me.optCampoLibro.Name = StringDecoder.Decode(-2072609772)
        Me.optCampoLibro.Size = New System.Drawing.Size(190, 17)
        Me.optCampoLibro.TabIndex = 1
        Me.optCampoLibro.TabStop = True
        Me.optCampoLibro.Text = StringDecoder.Decode(-2072609669)
        Me.optCampoLibro.UseVisualStyleBackColor = True
        '
        'searchTextBox
        '
        Me.searchTextBox.Location = New System.Drawing.Point(158, 131)
        Me.searchTextBox.Name = StringDecoder.Decode(-2072609712)
        ' At 465 wide it runs from x 158 to 623, past the side-button column that starts at 504,
        ' while the 339-wide inputs around it end near 497.
        Me.searchTextBox.Size = New System.Drawing.Size(465, 20)
        Me.searchTextBox.TabIndex = 4
        Me.searchTextBox.Tag = StringDecoder.Decode(-2072609726)
        '
        'txtCampoClaveCampo
        '
        Me.txtCampoClaveCampo.Location = New System.Drawing.Point(158, 3)
        Me.txtCampoClaveCampo.Name = StringDecoder.Decode(-2072609614)
        Me.txtCampoClaveCampo.Size = New System.Drawing.Size(339, 20)
        ' This is the first tab stop in reportPanel. Its caption is the label named
        ' lblCampoNivelEducativo at y 5; lblCampoClaveCampo is a different label that lives in
        ' mnuCampoMultimodal.
        Me.txtCampoClaveCampo.TabIndex = 0
        Me.txtCampoClaveCampo.Tag = StringDecoder.Decode(-2072609627)
        '
        'searchLabel
        '
        Me.searchLabel.Location = New System.Drawing.Point(-8, 133)
        Me.searchLabel.Name = StringDecoder.Decode(-2072609643)
        ' Captions in reportPanel start at x -8 instead of 3, so the 160-wide labels end at 152
        ' and keep the usual 6-pixel gap before inputs that start at 158 rather than 169.
        Me.searchLabel.Size = New System.Drawing.Size(160, 15)
        Me.searchLabel.TabIndex = 0
        Me.searchLabel.Text = StringDecoder.Decode(-2072609657)
        Me.searchLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCampoCampo
        '
        Me.lblCampoCampo.Location = New System.Drawing.Point(-8, 231)
        ' The label lines up at y 231 with pnlContenidoCampo, the option group it captions.
        Me.lblCampoCampo.Name = StringDecoder.Decode(-2072609562)
        Me.lblCampoCampo.Size = New System.Drawing.Size(160, 15)
        Me.lblCampoCampo.TabIndex = 0
        Me.lblCampoCampo.Text = StringDecoder.Decode(-2072609590)
        Me.lblCampoCampo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCampoNivelEducativo
        '
        Me.lblCampoNivelEducativo.Location = New System.Drawing.Point(-8, 5)
        Me.lblCampoNivelEducativo.Name = StringDecoder.Decode(-2072608979)
        Me.lblCampoNivelEducativo.Size = New System.Drawing.Size(160, 15)
        ' Labels cannot take focus, so the many labels sharing TabIndex 0 do not disturb tab
        ' order. A label's TabIndex only decides which control receives focus when an access key
        ' in its text is pressed.
        Me.lblCampoNivelEducativo.TabIndex = 0
        Me.lblCampoNivelEducativo.Text = StringDecoder.Decode(-2072608996)
        Me.lblCampoNivelEducativo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdCampoNivelEducativo
        '
        Me.cmdCampoNivelEducativo.BackColor = System.Drawing.SystemColors.Control
        ' At x 504 it sits right of the one-row list at 159 (159 + 339 = 498). This method sets no
        ' Text on it or on the other 27 by 23 side buttons, and BackColor with
        ' UseVisualStyleBackColor False gives them the plain Control colour.
        Me.cmdCampoNivelEducativo.Location = New System.Drawing.Point(504, 156)
        Me.cmdCampoNivelEducativo.Name = StringDecoder.Decode(-2072609017)
        Me.cmdCampoNivelEducativo.Size = New System.Drawing.Size(27, 23)
        Me.cmdCampoNivelEducativo.TabIndex = 6
        Me.cmdCampoNivelEducativo.UseVisualStyleBackColor = False
        '
        'lblCampoAniosEscolaresDisponibles
        '
        Me.lblCampoAniosEscolaresDisponibles.Location = New System.Drawing.Point(-8, 29)
        Me.lblCampoAniosEscolaresDisponibles.Name = StringDecoder.Decode(-2072608917)
        Me.lblCampoAniosEscolaresDisponibles.Size = New System.Drawing.Size(160, 15)
        Me.lblCampoAniosEscolaresDisponibles.TabIndex = 0
        ' It uses the same Decode argument as lblCampoCampo, so both captions show identical text
        ' and any change to that string shows in both.
        Me.lblCampoAniosEscolaresDisponibles.Text = StringDecoder.Decode(-2072609590)
        Me.lblCampoAniosEscolaresDisponibles.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvwCampoNivelEducativo
        '
        Me.lvwCampoNivelEducativo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11})
        ' The list is set up as a one-line picker: a single 300-wide column in Details view with
        ' no header, one selectable row at a time, and HideSelection False so the chosen row stays
        ' highlighted after focus moves on.
        Me.lvwCampoNivelEducativo.FullRowSelect = True
        Me.lvwCampoNivelEducativo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwCampoNivelEducativo.HideSelection = False
        Me.lvwCampoNivelEducativo.Location = New System.Drawing.Point(159, 157)
        Me.lvwCampoNivelEducativo.MultiSelect = False
        Me.lvwCampoNivelEducativo.Name = StringDecoder.Decode(-2072608929)
        ' With a height of 22 and Scrollable False, only the first item fits and no scroll bar
        ' appears, so any further items stay out of view.
        Me.lvwCampoNivelEducativo.Scrollable = False
        Me.lvwCampoNivelEducativo.Size = New System.Drawing.Size(339, 22)
        Me.lvwCampoNivelEducativo.TabIndex = 5
        Me.lvwCampoNivelEducativo.UseCompatibleStateImageBehavior = False
        Me.lvwCampoNivelEducativo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Width = 300
        '
        'cmdCampoAniosEscolares
        '
        Me.cmdCampoAniosEscolares.BackColor = System.Drawing.SystemColors.Control
        ' The button sits beside the 96-high list at x 158 (158 + 339 = 497, a 7-pixel gap).
        ' cmdCampoSubCampo sits directly under it at y 52 (29 + 23), and the two take tab indexes
        ' 2 and 3 after the list.
        Me.cmdCampoAniosEscolares.Location = New System.Drawing.Point(504, 29)
        Me.cmdCampoAniosEscolares.Name = StringDecoder.Decode(-2072608955)
        Me.cmdCampoAniosEscolares.Size = New System.Drawing.Size(27, 23)
        Me.cmdCampoAniosEscolares.TabIndex = 2
        Me.cmdCampoAniosEscolares.UseVisualStyleBackColor = False
        '
        'lblCampoAniosEscolar
        '
        Me.lblCampoAniosEscolar.Location = New System.Drawing.Point(-7, 161)
        Me.lblCampoAniosEscolar.Name = StringDecoder.Decode(-2072608855)
        ' Despite its name, this is the caption at y 161 beside the one-row list at 157, not
        ' beside lvwCampoAniosEscolares. Its 28-pixel height leaves room for a second line, and
        ' its TabIndex of 9 is the highest in the panel.
        Me.lblCampoAniosEscolar.Size = New System.Drawing.Size(160, 28)
        Me.lblCampoAniosEscolar.TabIndex = 9
        Me.lblCampoAniosEscolar.Text = StringDecoder.Decode(-2072608868)
        Me.lblCampoAniosEscolar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdCampoSubCampo
        '
        Me.cmdCampoSubCampo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCampoSubCampo.Location = New System.Drawing.Point(504, 52)
        Me.cmdCampoSubCampo.Name = StringDecoder.Decode(-2072608891)
        Me.cmdCampoSubCampo.Size = New System.Drawing.Size(27, 23)
        Me.cmdCampoSubCampo.TabIndex = 3
        Me.cmdCampoSubCampo.UseVisualStyleBackColor = False
        '
        'reminderCheck
        '
        Me.reminderCheck.AutoSize = True
        ' The checkbox is placed at y 185, just under the one-row list, which ends at 157 + 22 =
        ' 179. With AutoSize on, the 380 width is replaced by whatever the decoded caption needs.
        Me.reminderCheck.Location = New System.Drawing.Point(158, 185)
        Me.reminderCheck.Name = StringDecoder.Decode(-2072608778)
        Me.reminderCheck.Size = New System.Drawing.Size(380, 17)
        Me.reminderCheck.TabIndex = 6
        Me.reminderCheck.Tag = StringDecoder.Decode(-2072608813)
        Me.reminderCheck.Text = StringDecoder.Decode(-2072608829)
        Me.reminderCheck.UseVisualStyleBackColor = True
        '
        'lvwCampoAniosEscolares
        '
        Me.lvwCampoAniosEscolares.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12})
        Me.lvwCampoAniosEscolares.FullRowSelect = True
        Me.lvwCampoAniosEscolares.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwCampoAniosEscolares.HideSelection = False
        Me.lvwCampoAniosEscolares.Location = New System.Drawing.Point(158, 29)
        Me.lvwCampoAniosEscolares.MultiSelect = False
        Me.lvwCampoAniosEscolares.Name = StringDecoder.Decode(-2072609166)
        ' Unlike the one-row lists, this one is 96 high and keeps Scrollable at its default True,
        ' so it shows several rows and gains a scroll bar when its items do not fit.
        Me.lvwCampoAniosEscolares.Size = New System.Drawing.Size(339, 96)
        Me.lvwCampoAniosEscolares.TabIndex = 1
        Me.lvwCampoAniosEscolares.UseCompatibleStateImageBehavior = False
        Me.lvwCampoAniosEscolares.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Width = 300
        '
        'mnuCampoMultimodal
        '
        Me.mnuCampoMultimodal.Controls.Add(Me.cmdCampoMMRecurso)
        ' None of this panel's children docks, so the order of these Add calls only affects which
        ' control draws over which, not where each one ends up.
        Me.mnuCampoMultimodal.Controls.Add(Me.cmdCampoMMMedio)
        Me.mnuCampoMultimodal.Controls.Add(Me.cmdCampoMMTextoAdaptado)
        Me.mnuCampoMultimodal.Controls.Add(Me.lvwCampoMultimodal)
        Me.mnuCampoMultimodal.Controls.Add(Me.lblCampoMultiModal)
        Me.mnuCampoMultimodal.Controls.Add(Me.chkCampoMultiModalRecurso)
        Me.mnuCampoMultimodal.Controls.Add(Me.chkCampoMultiModalMedio)
        Me.mnuCampoMultimodal.Controls.Add(Me.lblCampoOrden)
        Me.mnuCampoMultimodal.Controls.Add(Me.lblCampoClaveCampo)
        Me.mnuCampoMultimodal.Controls.Add(Me.txtCampoTipo)
        Me.mnuCampoMultimodal.Controls.Add(Me.cmdCampoMMAsepto)
        Me.mnuCampoMultimodal.Controls.Add(Me.lblCampoTipo)
        Me.mnuCampoMultimodal.Controls.Add(Me.txtCampoJustificacion)
        Me.mnuCampoMultimodal.Controls.Add(Me.lblCampoDescripcion)
        Me.mnuCampoMultimodal.Controls.Add(Me.pnlCampoContenedor)
        Me.mnuCampoMultimodal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mnuCampoMultimodal.Location = New System.Drawing.Point(0, 52)
        ' This is a plain Panel despite its prefix. Its name comes from its own Decode argument
        ' rather than the shared prefix plus an acTipoActividad number, so it is not one of the
        ' panels named by type.
        Me.mnuCampoMultimodal.Name = StringDecoder.Decode(-2072609191)
        Me.mnuCampoMultimodal.Size = New System.Drawing.Size(664, 460)
        ' Tab indexes of the form's direct children run from 0 to 136 with gaps and repeats:
        ' cmdAyuda has 125, this panel 127, pnlAmbitos and optionsPanel both 129, and
        ' pnlActividadFiltro and headerPanel both 130. Hidden controls are skipped when tabbing,
        ' so only the visible ones matter at any moment.
        Me.mnuCampoMultimodal.TabIndex = 127
        Me.mnuCampoMultimodal.Tag = ""
        Me.mnuCampoMultimodal.Visible = False
        '
        'cmdCampoMMRecurso
        '
        Me.cmdCampoMMRecurso.BackColor = System.Drawing.SystemColors.Control
        ' The four side buttons form a column at x 514 beside lvwCampoMultimodal at 169 (169 + 339
        ' = 508): cmdCampoMMTextoAdaptado at y 170, cmdCampoMMAsepto at 192, cmdCampoMMMedio at
        ' 221 and this one at 245. Their tab indexes 6 to 9 follow that vertical order.
        Me.cmdCampoMMRecurso.Location = New System.Drawing.Point(514, 245)
        Me.cmdCampoMMRecurso.Name = StringDecoder.Decode(-2072609204)
        Me.cmdCampoMMRecurso.Size = New System.Drawing.Size(27, 23)
        Me.cmdCampoMMRecurso.TabIndex = 9
        Me.cmdCampoMMRecurso.UseVisualStyleBackColor = False
        '
        'cmdCampoMMMedio
        '
        Me.cmdCampoMMMedio.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCampoMMMedio.Location = New System.Drawing.Point(514, 221)
        Me.cmdCampoMMMedio.Name = StringDecoder.Decode(-2072609090)
        Me.cmdCampoMMMedio.Size = New System.Drawing.Size(27, 23)
        Me.cmdCampoMMMedio.TabIndex = 8
        Me.cmdCampoMMMedio.UseVisualStyleBackColor = False
        '
        'cmdCampoMMTextoAdaptado
        '
        Me.cmdCampoMMTextoAdaptado.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCampoMMTextoAdaptado.Location = New System.Drawing.Point(514, 170)
        Me.cmdCampoMMTextoAdaptado.Name = StringDecoder.Decode(-2072609120)
        Me.cmdCampoMMTextoAdaptado.Size = New System.Drawing.Size(27, 23)
        Me.cmdCampoMMTextoAdaptado.TabIndex = 6
        Me.cmdCampoMMTextoAdaptado.UseVisualStyleBackColor = False
        '
        'lvwCampoMultimodal
        '
        Me.lvwCampoMultimodal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13})
        Me.lvwCampoMultimodal.FullRowSelect = True
        Me.lvwCampoMultimodal.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwCampoMultimodal.HideSelection = False
        ' This is the last input row in the panel: at y 171 and 96 high it ends at 267.
        ' lblCampoMultiModal beside it is 36 pixels tall so its caption can wrap to two lines.
        Me.lvwCampoMultimodal.Location = New System.Drawing.Point(169, 171)
        Me.lvwCampoMultimodal.MultiSelect = False
        Me.lvwCampoMultimodal.Name = StringDecoder.Decode(-2072609132)
        Me.lvwCampoMultimodal.Size = New System.Drawing.Size(339, 96)
        Me.lvwCampoMultimodal.TabIndex = 5
        Me.lvwCampoMultimodal.UseCompatibleStateImageBehavior = False
        Me.lvwCampoMultimodal.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Width = 300
        '
        'lblCampoMultiModal
        '
        Me.lblCampoMultiModal.Location = New System.Drawing.Point(3, 175)
        Me.lblCampoMultiModal.Name = StringDecoder.Decode(-2072609033)
        Me.lblCampoMultiModal.Size = New System.Drawing.Size(160, 36)
        Me.lblCampoMultiModal.TabIndex = 10
        Me.lblCampoMultiModal.Text = StringDecoder.Decode(-2072609061)
        Me.lblCampoMultiModal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkCampoMultiModalRecurso
        '
        Me.chkCampoMultiModalRecurso.AutoSize = True
        ' The checkbox is the second row, under chkCampoMultiModalMedio (2 + 23 = 25). Both
        ' checkboxes are AutoSize, so their widths come from their decoded captions.
        Me.chkCampoMultiModalRecurso.Location = New System.Drawing.Point(169, 25)
        Me.chkCampoMultiModalRecurso.Name = StringDecoder.Decode(-2072610498)
        Me.chkCampoMultiModalRecurso.Size = New System.Drawing.Size(131, 17)
        Me.chkCampoMultiModalRecurso.TabIndex = 1
        Me.chkCampoMultiModalRecurso.Tag = StringDecoder.Decode(-2072610533)
        Me.chkCampoMultiModalRecurso.Text = StringDecoder.Decode(-2072610549)
        Me.chkCampoMultiModalRecurso.UseVisualStyleBackColor = True
        '
        'chkCampoMultiModalMedio
        '
        Me.chkCampoMultiModalMedio.AutoSize = True
        ' Tab order in this panel follows the rows from top to bottom: the two checkboxes (0, 1),
        ' the two short text boxes (2, 3), the option group (4), the list (5) and its four buttons
        ' (6 to 9).
        Me.chkCampoMultiModalMedio.Location = New System.Drawing.Point(169, 2)
        Me.chkCampoMultiModalMedio.Name = StringDecoder.Decode(-2072610455)
        Me.chkCampoMultiModalMedio.Size = New System.Drawing.Size(78, 17)
        Me.chkCampoMultiModalMedio.TabIndex = 0
        Me.chkCampoMultiModalMedio.Tag = StringDecoder.Decode(-2072610478)
        Me.chkCampoMultiModalMedio.Text = StringDecoder.Decode(-2072610494)
        Me.chkCampoMultiModalMedio.UseVisualStyleBackColor = True
        '
        'lblCampoOrden
        '
        Me.lblCampoOrden.Location = New System.Drawing.Point(235, 50)
        Me.lblCampoOrden.Name = StringDecoder.Decode(-2072610379)
        ' The label is a free-standing note at (235, 50), right of the 60-wide
        ' txtCampoJustificacion, which ends at 169 + 60 = 229. At 39 pixels tall it reaches down
        ' beside the second short box at y 74. No TextAlign is set, so it keeps the default
        ' top-left alignment.
        Me.lblCampoOrden.Size = New System.Drawing.Size(186, 39)
        Me.lblCampoOrden.TabIndex = 5
        Me.lblCampoOrden.Text = StringDecoder.Decode(-2072610407)
        '
        'lblCampoClaveCampo
        '
        Me.lblCampoClaveCampo.Location = New System.Drawing.Point(3, 102)
        ' Despite its name, this is the caption at y 102 beside the option group
        ' pnlCampoContenedor at 98.
        Me.lblCampoClaveCampo.Name = StringDecoder.Decode(-2072610768)
        Me.lblCampoClaveCampo.Size = New System.Drawing.Size(160, 15)
        Me.lblCampoClaveCampo.TabIndex = 6
        Me.lblCampoClaveCampo.Text = StringDecoder.Decode(-2072610780)
        Me.lblCampoClaveCampo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCampoTipo
        '
        Me.txtCampoTipo.Location = New System.Drawing.Point(169, 74)
        ' MaxLength 255 is set on a box only 60 pixels wide, so longer text scrolls horizontally
        ' inside the box and is refused only past 255 characters.
        Me.txtCampoTipo.MaxLength = 255
        Me.txtCampoTipo.Name = StringDecoder.Decode(-2072610816)
        Me.txtCampoTipo.Size = New System.Drawing.Size(60, 20)
        Me.txtCampoTipo.TabIndex = 3
        Me.txtCampoTipo.Tag = StringDecoder.Decode(-2072610701)
        '
        'cmdCampoMMAsepto
        '
        Me.cmdCampoMMAsepto.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCampoMMAsepto.Location = New System.Drawing.Point(514, 192)
        Me.cmdCampoMMAsepto.Name = StringDecoder.Decode(-2072610717)
        Me.cmdCampoMMAsepto.Size = New System.Drawing.Size(27, 23)
        Me.cmdCampoMMAsepto.TabIndex = 7
        Me.cmdCampoMMAsepto.UseVisualStyleBackColor = False
        '
        'lblCampoTipo
        '
        Me.lblCampoTipo.Location = New System.Drawing.Point(3, 76)
        Me.lblCampoTipo.Name = StringDecoder.Decode(-2072610732)
        Me.lblCampoTipo.Size = New System.Drawing.Size(160, 15)
        Me.lblCampoTipo.TabIndex = 6
        Me.lblCampoTipo.Text = StringDecoder.Decode(-2072610745)
        Me.lblCampoTipo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCampoJustificacion
        '
        Me.txtCampoJustificacion.Location = New System.Drawing.Point(169, 48)
        Me.txtCampoJustificacion.Name = StringDecoder.Decode(-2072610634)
        ' Unlike txtCampoTipo under it, this box sets no MaxLength, so it keeps the TextBox
        ' default limit of 32767 characters.
        Me.txtCampoJustificacion.Size = New System.Drawing.Size(60, 20)
        Me.txtCampoJustificacion.TabIndex = 2
        Me.txtCampoJustificacion.Tag = StringDecoder.Decode(-2072610663)
        '
        'lblCampoDescripcion
        '
        Me.lblCampoDescripcion.Location = New System.Drawing.Point(3, 50)
        ' Despite its name, this is the caption at y 50 for txtCampoJustificacion at 48.
        Me.lblCampoDescripcion.Name = StringDecoder.Decode(-2072610679)
        Me.lblCampoDescripcion.Size = New System.Drawing.Size(160, 15)
        Me.lblCampoDescripcion.TabIndex = 7
        Me.lblCampoDescripcion.Text = StringDecoder.Decode(-2072610568)
        Me.lblCampoDescripcion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlCampoContenedor
        '
        Me.pnlCampoContenedor.Controls.Add(Me.optCampoOrden)
        ' Its three radio buttons form an exclusive group separate from every other group on the
        ' form, since radio buttons are grouped by parent container. None of them starts checked.
        Me.pnlCampoContenedor.Controls.Add(Me.optCampoNivel)
        Me.pnlCampoContenedor.Controls.Add(Me.optCamposRef)
        Me.pnlCampoContenedor.Location = New System.Drawing.Point(169, 98)
        Me.pnlCampoContenedor.Name = StringDecoder.Decode(-2072610584)
        Me.pnlCampoContenedor.Size = New System.Drawing.Size(200, 67)
        Me.pnlCampoContenedor.TabIndex = 4
        Me.pnlCampoContenedor.Tag = StringDecoder.Decode(-2072610601)
        '
        'optCampoOrden
        '
        Me.optCampoOrden.AutoSize = True
        ' The options are again 23 pixels apart (2, 25, 48), with tab indexes 0 to 2 matching that
        ' order and optCamposRef at the top.
        Me.optCampoOrden.Location = New System.Drawing.Point(3, 48)
        Me.optCampoOrden.Name = StringDecoder.Decode(-2072610617)
        Me.optCampoOrden.Size = New System.Drawing.Size(184, 17)
        Me.optCampoOrden.TabIndex = 2
        Me.optCampoOrden.TabStop = True
        Me.optCampoOrden.Text = StringDecoder.Decode(-2072610014)
        Me.optCampoOrden.UseVisualStyleBackColor = True
        '
        'optCampoNivel
        '
        Me.optCampoNivel.AutoSize = True
        Me.optCampoNivel.Location = New System.Drawing.Point(3, 25)
        Me.optCampoNivel.Name = StringDecoder.Decode(-2072609925)
        Me.optCampoNivel.Size = New System.Drawing.Size(169, 17)
        Me.optCampoNivel.TabIndex = 1
        Me.optCampoNivel.TabStop = True
        Me.optCampoNivel.Text = StringDecoder.Decode(-2072609946)
        Me.optCampoNivel.UseVisualStyleBackColor = True
        '
        'optCamposRef
        '
        Me.optCamposRef.AutoSize = True
        Me.optCamposRef.Location = New System.Drawing.Point(3, 2)
        Me.optCamposRef.Name = StringDecoder.Decode(-2072609859)
        Me.optCamposRef.Size = New System.Drawing.Size(131, 17)
        Me.optCamposRef.TabIndex = 0
        Me.optCamposRef.TabStop = True
        Me.optCamposRef.Text = StringDecoder.Decode(-2072609896)
        Me.optCamposRef.UseVisualStyleBackColor = True
        '
        'PnlGrado
        '
        Me.PnlGrado.Controls.Add(Me.summaryPanel)
        ' PnlGrado's children do not dock, so their Add order only sets overlap. Tab order runs
        ' list (0), its four buttons (1 to 4), chkGrado1 to chkGrado4 (5 to 8), summaryCheck (9)
        ' and summaryPanel (10).
        Me.PnlGrado.Controls.Add(Me.summaryCheck)
        Me.PnlGrado.Controls.Add(Me.chkGrado3)
        Me.PnlGrado.Controls.Add(Me.chkGrado4)
        Me.PnlGrado.Controls.Add(Me.chkGrado2)
        Me.PnlGrado.Controls.Add(Me.chkGrado1)
        Me.PnlGrado.Controls.Add(Me.cmdGrado4)
        Me.PnlGrado.Controls.Add(Me.cmdGrado3)
        Me.PnlGrado.Controls.Add(Me.cmdGrado2)
        Me.PnlGrado.Controls.Add(Me.cmdGrado1)
        Me.PnlGrado.Controls.Add(Me.lvwPropositosCAlternativas)
        Me.PnlGrado.Controls.Add(Me.lblPropositosCClaveAlternativa)
        Me.PnlGrado.Controls.Add(Me.lblPropositosCTipoAlternativa)
        Me.PnlGrado.Dock = System.Windows.Forms.DockStyle.Fill
        ' Unlike most full-area panels, it starts at y 27 with a height of 485 (512 - 27), not at
        ' 52, because of where it lands in the form's z-order; the SetChildIndex calls at the end
        ' decide this.
        Me.PnlGrado.Location = New System.Drawing.Point(0, 27)
        ' Despite its name, PnlGrado is the panel for acTipoActividad.Opcion_Multiple, named with
        ' the same prefix-and-number pattern as pnlLibro.
        Me.PnlGrado.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.Opcion_Multiple)
        Me.PnlGrado.Size = New System.Drawing.Size(664, 485)
        Me.PnlGrado.TabIndex = 3
        Me.PnlGrado.Visible = False
        '
        'summaryPanel
        '
        Me.summaryPanel.Controls.Add(Me.lblGradoResumen)
        Me.summaryPanel.Controls.Add(Me.lvwGradoResumen)
        Me.summaryPanel.Controls.Add(Me.cmdGradoResumen1)
        Me.summaryPanel.Controls.Add(Me.cmdGradoResumen2)
        ' The panel is offset by 6 so its contents line up with the rest of PnlGrado: the list
        ' inside at x 163 lands at 6 + 163 = 169, and the buttons at 508 land at 514. At y 220 it
        ' sits one row below summaryCheck (197 + 23).
        Me.summaryPanel.Location = New System.Drawing.Point(6, 220)
        Me.summaryPanel.Name = StringDecoder.Decode(-2072609813)
        Me.summaryPanel.Size = New System.Drawing.Size(562, 100)
        Me.summaryPanel.TabIndex = 10
        '
        'lblGradoResumen
        '
        Me.lblGradoResumen.Location = New System.Drawing.Point(-3, 4)
        ' At x -3 inside a panel at 6, the label starts at absolute x 3, the caption column used
        ' elsewhere in PnlGrado. It is 36 pixels tall for a two-line caption.
        Me.lblGradoResumen.Name = StringDecoder.Decode(-2072609833)
        Me.lblGradoResumen.Size = New System.Drawing.Size(160, 36)
        Me.lblGradoResumen.TabIndex = 2
        Me.lblGradoResumen.Text = StringDecoder.Decode(-2072610245)
        Me.lblGradoResumen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvwGradoResumen
        '
        Me.lvwGradoResumen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colGradoResumen})
        Me.lvwGradoResumen.FullRowSelect = True
        Me.lvwGradoResumen.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwGradoResumen.HideSelection = False
        ' The list has the same 339 by 96 shape as lvwPropositosCAlternativas, so within PnlGrado
        ' both lists cover x 169 to 508.
        Me.lvwGradoResumen.Location = New System.Drawing.Point(163, 3)
        Me.lvwGradoResumen.MultiSelect = False
        Me.lvwGradoResumen.Name = StringDecoder.Decode(-2072610303)
        Me.lvwGradoResumen.Size = New System.Drawing.Size(339, 96)
        Me.lvwGradoResumen.TabIndex = 0
        Me.lvwGradoResumen.UseCompatibleStateImageBehavior = False
        Me.lvwGradoResumen.View = System.Windows.Forms.View.Details
        '
        'colGradoResumen
        '
        Me.colGradoResumen.Width = 300
        '
        'cmdGradoResumen1
        '
        Me.cmdGradoResumen1.BackColor = System.Drawing.SystemColors.Control
        ' The button is at 163 + 339 = 508 inside summaryPanel. The two buttons stack at y 3 and
        ' 26, with tab indexes 1 and 2 after the list.
        Me.cmdGradoResumen1.Location = New System.Drawing.Point(508, 3)
        Me.cmdGradoResumen1.Name = StringDecoder.Decode(-2072610195)
        Me.cmdGradoResumen1.Size = New System.Drawing.Size(27, 23)
        Me.cmdGradoResumen1.TabIndex = 1
        Me.cmdGradoResumen1.UseVisualStyleBackColor = False
        '
        'cmdGradoResumen2
        '
        Me.cmdGradoResumen2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGradoResumen2.Location = New System.Drawing.Point(508, 26)
        Me.cmdGradoResumen2.Name = StringDecoder.Decode(-2072610223)
        Me.cmdGradoResumen2.Size = New System.Drawing.Size(27, 23)
        Me.cmdGradoResumen2.TabIndex = 2
        Me.cmdGradoResumen2.UseVisualStyleBackColor = False
        '
        'summaryCheck
        '
        Me.summaryCheck.AutoSize = True
        ' The checkbox continues the 23-pixel rhythm of the checkbox column: chkGrado1 to
        ' chkGrado4 sit at 105, 128, 151 and 174, then this one at 197.
        Me.summaryCheck.Location = New System.Drawing.Point(169, 197)
        Me.summaryCheck.Name = StringDecoder.Decode(-2072610238)
        Me.summaryCheck.Size = New System.Drawing.Size(149, 17)
        Me.summaryCheck.TabIndex = 9
        Me.summaryCheck.Tag = StringDecoder.Decode(-2072610122)
        Me.summaryCheck.Text = StringDecoder.Decode(-2072610138)
        Me.summaryCheck.UseVisualStyleBackColor = True
        '
        'chkGrado3
        '
        Me.chkGrado3.AutoSize = True
        ' The four chkGrado boxes are added in the order 3, 4, 2, 1. Their tab indexes 5 to 8
        ' follow their positions from chkGrado1 at the top down to chkGrado4, so Tab moves through
        ' them top to bottom.
        Me.chkGrado3.Location = New System.Drawing.Point(169, 151)
        Me.chkGrado3.Name = StringDecoder.Decode(-2072610170)
        Me.chkGrado3.Size = New System.Drawing.Size(83, 17)
        Me.chkGrado3.TabIndex = 7
        Me.chkGrado3.Tag = StringDecoder.Decode(-2072610070)
        Me.chkGrado3.Text = StringDecoder.Decode(-2072610086)
        Me.chkGrado3.UseVisualStyleBackColor = True
        '
        'chkGrado4
        '
        Me.chkGrado4.AutoSize = True
        Me.chkGrado4.Location = New System.Drawing.Point(169, 174)
        Me.chkGrado4.Name = StringDecoder.Decode(-2072610100)
        Me.chkGrado4.Size = New System.Drawing.Size(123, 17)
        Me.chkGrado4.TabIndex = 8
        Me.chkGrado4.Tag = StringDecoder.Decode(-2072611536)
        Me.chkGrado4.Text = StringDecoder.Decode(-2072611552)
        Me.chkGrado4.UseVisualStyleBackColor = True
        '
        'chkGrado2
        '
        Me.chkGrado2.AutoSize = True
        Me.chkGrado2.Location = New System.Drawing.Point(169, 128)
        Me.chkGrado2.Name = StringDecoder.Decode(-2072611571)
        Me.chkGrado2.Size = New System.Drawing.Size(137, 17)
        Me.chkGrado2.TabIndex = 6
        Me.chkGrado2.Tag = StringDecoder.Decode(-2072611471)
        Me.chkGrado2.Text = StringDecoder.Decode(-2072611487)
        Me.chkGrado2.UseVisualStyleBackColor = True
        '
        'chkGrado1
        '
        Me.chkGrado1.AutoSize = True
        Me.chkGrado1.Location = New System.Drawing.Point(169, 105)
        Me.chkGrado1.Name = StringDecoder.Decode(-2072611507)
        Me.chkGrado1.Size = New System.Drawing.Size(105, 17)
        Me.chkGrado1.TabIndex = 5
        Me.chkGrado1.Tag = StringDecoder.Decode(-2072611407)
        Me.chkGrado1.Text = StringDecoder.Decode(-2072611423)
        Me.chkGrado1.UseVisualStyleBackColor = True
        '
        'cmdGrado4
        '
        Me.cmdGrado4.BackColor = System.Drawing.SystemColors.Control
        ' cmdGrado1 to cmdGrado4 stand beside lvwPropositosCAlternativas at x 514 (169 + 339 =
        ' 508, plus 6), at y 2, 24, 53 and 77, with tab indexes 1 to 4 following that order.
        Me.cmdGrado4.Location = New System.Drawing.Point(514, 77)
        Me.cmdGrado4.Name = StringDecoder.Decode(-2072611447)
        Me.cmdGrado4.Size = New System.Drawing.Size(27, 23)
        Me.cmdGrado4.TabIndex = 4
        Me.cmdGrado4.UseVisualStyleBackColor = False
        '
        'cmdGrado3
        '
        Me.cmdGrado3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrado3.Location = New System.Drawing.Point(514, 53)
        Me.cmdGrado3.Name = StringDecoder.Decode(-2072611333)
        Me.cmdGrado3.Size = New System.Drawing.Size(27, 23)
        Me.cmdGrado3.TabIndex = 3
        Me.cmdGrado3.UseVisualStyleBackColor = False
        '
        'cmdGrado2
        '
        Me.cmdGrado2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrado2.Location = New System.Drawing.Point(514, 24)
        Me.cmdGrado2.Name = StringDecoder.Decode(-2072611347)
        Me.cmdGrado2.Size = New System.Drawing.Size(27, 23)
        Me.cmdGrado2.TabIndex = 2
        Me.cmdGrado2.UseVisualStyleBackColor = False
        '
        'cmdGrado1
        '
        Me.cmdGrado1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrado1.Location = New System.Drawing.Point(514, 2)
        Me.cmdGrado1.Name = StringDecoder.Decode(-2072611362)
        Me.cmdGrado1.Size = New System.Drawing.Size(27, 23)
        Me.cmdGrado1.TabIndex = 1
        Me.cmdGrado1.UseVisualStyleBackColor = False
        '
        'lvwPropositosCAlternativas
        '
        Me.lvwPropositosCAlternativas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPropositosCAlternativas})
        Me.lvwPropositosCAlternativas.FullRowSelect = True
        Me.lvwPropositosCAlternativas.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwPropositosCAlternativas.HideSelection = False
        ' The top of PnlGrado is a 339 by 96 list at (169, 3) that ends at y 99, just above
        ' chkGrado1 at 105.
        Me.lvwPropositosCAlternativas.Location = New System.Drawing.Point(169, 3)
        Me.lvwPropositosCAlternativas.MultiSelect = False
        Me.lvwPropositosCAlternativas.Name = StringDecoder.Decode(-2072611390)
        Me.lvwPropositosCAlternativas.Size = New System.Drawing.Size(339, 96)
        Me.lvwPropositosCAlternativas.TabIndex = 0
        Me.lvwPropositosCAlternativas.UseCompatibleStateImageBehavior = False
        Me.lvwPropositosCAlternativas.View = System.Windows.Forms.View.Details
        '
        'colPropositosCAlternativas
        '
        Me.colPropositosCAlternativas.Width = 300
        '
        'lblPropositosCClaveAlternativa
        '
        Me.lblPropositosCClaveAlternativa.Location = New System.Drawing.Point(3, 7)
        ' Despite its name, this is the caption for lvwPropositosCAlternativas; at 36 pixels tall
        ' it allows two lines.
        Me.lblPropositosCClaveAlternativa.Name = StringDecoder.Decode(-2072611795)
        Me.lblPropositosCClaveAlternativa.Size = New System.Drawing.Size(160, 36)
        Me.lblPropositosCClaveAlternativa.TabIndex = 2
        Me.lblPropositosCClaveAlternativa.Text = StringDecoder.Decode(-2072611823)
        Me.lblPropositosCClaveAlternativa.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPropositosCTipoAlternativa
        '
        Me.lblPropositosCTipoAlternativa.Location = New System.Drawing.Point(3, 106)
        ' The label is the caption at y 106 beside chkGrado1 at 105. Like
        ' lblPropositosCClaveAlternativa it carries TabIndex 2, which does not affect tabbing
        ' since labels take no focus.
        Me.lblPropositosCTipoAlternativa.Name = StringDecoder.Decode(-2072611723)
        Me.lblPropositosCTipoAlternativa.Size = New System.Drawing.Size(160, 36)
        Me.lblPropositosCTipoAlternativa.TabIndex = 2
        Me.lblPropositosCTipoAlternativa.Text = StringDecoder.Decode(-2072611752)
        Me.lblPropositosCTipoAlternativa.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdAyuda
        '
        Me.cmdAyuda.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdAyuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        ' The ! suffix makes 13.0 a Single, the type of Font's size argument, and
        ' GraphicsUnit.Point makes that 13 points. The last argument is the GDI character set
        ' byte, and the family name is a decoded string.
        Me.cmdAyuda.Font = New System.Drawing.Font(StringDecoder.Decode(-2072611653), 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The 21 by 20 button is placed directly on the form at (19, 472), so it ends at y 492,
        ' inside the 512-high client area. It is not docked, so it keeps its place whichever panel
        ' is showing.
        Me.cmdAyuda.Location = New System.Drawing.Point(19, 472)
        Me.cmdAyuda.Name = StringDecoder.Decode(-2072611676)
        Me.cmdAyuda.Size = New System.Drawing.Size(21, 20)
        Me.cmdAyuda.TabIndex = 125
        ' TabStop False keeps the button out of tab navigation even when it is shown; it also
        ' starts hidden.
        Me.cmdAyuda.TabStop = False
        Me.cmdAyuda.Text = StringDecoder.Decode(-2072611691)
        Me.cmdAyuda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAyuda.UseVisualStyleBackColor = False
        Me.cmdAyuda.Visible = False
        '
        'pnlPropositosC
        '
        Me.pnlPropositosC.Controls.Add(Me.deleteButton)
        ' pnlPropositosC's children do not dock. Tab order comes from TabIndex:
        ' txtPropositosCTexto (0), the upper list (1), cmdPropositosCRubroEvaluacion (2),
        ' cancelButton (3), refreshButton (5), the lower list (6), cmdPropositosCSugerencia2 (7),
        ' then deleteButton and cmdPropositosCSugerencia1 (both 8).
        Me.pnlPropositosC.Controls.Add(Me.refreshButton)
        Me.pnlPropositosC.Controls.Add(Me.cancelButton)
        Me.pnlPropositosC.Controls.Add(Me.cmdPropositosCSugerencia1)
        Me.pnlPropositosC.Controls.Add(Me.cmdPropositosCSugerencia2)
        Me.pnlPropositosC.Controls.Add(Me.lvwPropositosCSugerencia)
        Me.pnlPropositosC.Controls.Add(Me.lblPropositosCSugerencia)
        Me.pnlPropositosC.Controls.Add(Me.txtPropositosCTexto)
        Me.pnlPropositosC.Controls.Add(Me.lblPropositosCTexto)
        Me.pnlPropositosC.Controls.Add(Me.cmdPropositosCRubroEvaluacion)
        Me.pnlPropositosC.Controls.Add(Me.lvwPropositosCRubroEvaluacion)
        Me.pnlPropositosC.Controls.Add(Me.lblPropositosCRubroEvaluacion)
        Me.pnlPropositosC.Dock = System.Windows.Forms.DockStyle.Fill
        ' The panel starts at y 52 and is 460 high (512 - 52), the area left below toolStrip2
        ' given its place in the z-order.
        Me.pnlPropositosC.Location = New System.Drawing.Point(0, 52)
        ' The panel is named from its own Decode argument, not the shared prefix plus a type
        ' number.
        Me.pnlPropositosC.Name = StringDecoder.Decode(-2072611697)
        Me.pnlPropositosC.Size = New System.Drawing.Size(664, 460)
        Me.pnlPropositosC.TabIndex = 126
        Me.pnlPropositosC.Visible = False
        '
        'deleteButton
        '
        Me.deleteButton.BackColor = System.Drawing.SystemColors.Control
        ' The button sits with the upper list's buttons at y 153; that list ends at 79 + 96 = 175.
        ' It shares TabIndex 8 with cmdPropositosCSugerencia1 beside the lower list, so Tab
        ' reaches it only after the lower list, and between the two equal indexes their order in
        ' the Controls collection decides.
        Me.deleteButton.Location = New System.Drawing.Point(513, 153)
        Me.deleteButton.Name = StringDecoder.Decode(-2072611598)
        Me.deleteButton.Size = New System.Drawing.Size(27, 23)
        Me.deleteButton.TabIndex = 8
        Me.deleteButton.UseVisualStyleBackColor = False
        '
        'refreshButton
        '
        Me.refreshButton.BackColor = System.Drawing.SystemColors.Control
        ' TabIndex 5 leaves a gap after cancelButton's 3, which is harmless because only the
        ' relative order of tab indexes matters.
        Me.refreshButton.Location = New System.Drawing.Point(513, 131)
        Me.refreshButton.Name = StringDecoder.Decode(-2072611612)
        Me.refreshButton.Size = New System.Drawing.Size(27, 23)
        Me.refreshButton.TabIndex = 5
        Me.refreshButton.UseVisualStyleBackColor = False
        '
        'cancelButton
        '
        Me.cancelButton.BackColor = System.Drawing.SystemColors.Control
        ' This is the second button in the column beside the upper list, at y 101 (79 + 22).
        Me.cancelButton.Location = New System.Drawing.Point(513, 101)
        Me.cancelButton.Name = StringDecoder.Decode(-2072611626)
        Me.cancelButton.Size = New System.Drawing.Size(27, 23)
        Me.cancelButton.TabIndex = 3
        Me.cancelButton.UseVisualStyleBackColor = False
        '
        'cmdPropositosCSugerencia1
        '
        Me.cmdPropositosCSugerencia1.BackColor = System.Drawing.SystemColors.Control
        ' This is the lowest button, at y 203 beside lvwPropositosCSugerencia (182 to 278).
        ' cmdPropositosCSugerencia2 sits above it at 181 and comes first in tab order with 7.
        Me.cmdPropositosCSugerencia1.Location = New System.Drawing.Point(513, 203)
        Me.cmdPropositosCSugerencia1.Name = StringDecoder.Decode(-2072611013)
        Me.cmdPropositosCSugerencia1.Size = New System.Drawing.Size(27, 23)
        Me.cmdPropositosCSugerencia1.TabIndex = 8
        Me.cmdPropositosCSugerencia1.UseVisualStyleBackColor = False
        '
        'cmdPropositosCSugerencia2
        '
        Me.cmdPropositosCSugerencia2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPropositosCSugerencia2.Location = New System.Drawing.Point(513, 181)
        Me.cmdPropositosCSugerencia2.Name = StringDecoder.Decode(-2072611028)
        Me.cmdPropositosCSugerencia2.Size = New System.Drawing.Size(27, 23)
        Me.cmdPropositosCSugerencia2.TabIndex = 7
        Me.cmdPropositosCSugerencia2.UseVisualStyleBackColor = False
        '
        'lvwPropositosCSugerencia
        '
        Me.lvwPropositosCSugerencia.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPropositosCSugerencia})
        Me.lvwPropositosCSugerencia.FullRowSelect = True
        Me.lvwPropositosCSugerencia.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwPropositosCSugerencia.HideSelection = False
        ' At x 168, one pixel left of the other lists in this panel, it ends at 168 + 339 = 507
        ' and leaves a 6-pixel gap to the buttons at 513.
        Me.lvwPropositosCSugerencia.Location = New System.Drawing.Point(168, 182)
        Me.lvwPropositosCSugerencia.MultiSelect = False
        Me.lvwPropositosCSugerencia.Name = StringDecoder.Decode(-2072611056)
        Me.lvwPropositosCSugerencia.Size = New System.Drawing.Size(339, 96)
        Me.lvwPropositosCSugerencia.TabIndex = 6
        Me.lvwPropositosCSugerencia.UseCompatibleStateImageBehavior = False
        Me.lvwPropositosCSugerencia.View = System.Windows.Forms.View.Details
        '
        'colPropositosCSugerencia
        '
        Me.colPropositosCSugerencia.Width = 300
        '
        'lblPropositosCSugerencia
        '
        Me.lblPropositosCSugerencia.Location = New System.Drawing.Point(2, 186)
        Me.lblPropositosCSugerencia.Name = StringDecoder.Decode(-2072610959)
        Me.lblPropositosCSugerencia.Size = New System.Drawing.Size(160, 36)
        Me.lblPropositosCSugerencia.TabIndex = 5
        Me.lblPropositosCSugerencia.Text = StringDecoder.Decode(-2072610971)
        Me.lblPropositosCSugerencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPropositosCTexto
        '
        Me.txtPropositosCTexto.Location = New System.Drawing.Point(169, 0)
        ' The box is multiline without AcceptsReturn, so pressing Enter activates the form's
        ' AcceptButton if one is set, while Ctrl+Enter inserts the line break. The vertical scroll
        ' bar covers text taller than the 73-pixel box.
        Me.txtPropositosCTexto.Multiline = True
        Me.txtPropositosCTexto.Name = StringDecoder.Decode(-2072610986)
        Me.txtPropositosCTexto.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        ' No MaxLength is set, so the TextBox default limit of 32767 characters applies.
        Me.txtPropositosCTexto.Size = New System.Drawing.Size(339, 73)
        Me.txtPropositosCTexto.TabIndex = 0
        Me.txtPropositosCTexto.Tag = StringDecoder.Decode(-2072610887)
        '
        'lblPropositosCTexto
        '
        Me.lblPropositosCTexto.Location = New System.Drawing.Point(3, 3)
        Me.lblPropositosCTexto.Name = StringDecoder.Decode(-2072610903)
        Me.lblPropositosCTexto.Size = New System.Drawing.Size(160, 43)
        Me.lblPropositosCTexto.TabIndex = 2
        ' It uses the same Decode argument as codeLabel in toolbarPanel, so both captions read the
        ' same. At 43 pixels tall the caption can wrap to a third line.
        Me.lblPropositosCTexto.Text = StringDecoder.Decode(-2072616734)
        Me.lblPropositosCTexto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdPropositosCRubroEvaluacion
        '
        Me.cmdPropositosCRubroEvaluacion.BackColor = System.Drawing.SystemColors.Control
        ' The button at (513, 79) is level with the top of lvwPropositosCRubroEvaluacion; the list
        ' ends at 169 + 339 = 508, leaving a 5-pixel gap.
        Me.cmdPropositosCRubroEvaluacion.Location = New System.Drawing.Point(513, 79)
        Me.cmdPropositosCRubroEvaluacion.Name = StringDecoder.Decode(-2072610920)
        Me.cmdPropositosCRubroEvaluacion.Size = New System.Drawing.Size(27, 23)
        Me.cmdPropositosCRubroEvaluacion.TabIndex = 2
        Me.cmdPropositosCRubroEvaluacion.UseVisualStyleBackColor = False
        '
        'lvwPropositosCRubroEvaluacion
        '
        Me.lvwPropositosCRubroEvaluacion.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPropositosCRubroEvaluacion})
        Me.lvwPropositosCRubroEvaluacion.FullRowSelect = True
        Me.lvwPropositosCRubroEvaluacion.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwPropositosCRubroEvaluacion.HideSelection = False
        Me.lvwPropositosCRubroEvaluacion.Location = New System.Drawing.Point(169, 79)
        Me.lvwPropositosCRubroEvaluacion.MultiSelect = False
        Me.lvwPropositosCRubroEvaluacion.Name = StringDecoder.Decode(-2072610932)
        ' The list is 96 pixels high but has Scrollable False. No scroll bar appears, so items
        ' beyond the rows that fit cannot be scrolled into view with one.
        Me.lvwPropositosCRubroEvaluacion.Scrollable = False
        Me.lvwPropositosCRubroEvaluacion.Size = New System.Drawing.Size(339, 96)
        Me.lvwPropositosCRubroEvaluacion.TabIndex = 1
        Me.lvwPropositosCRubroEvaluacion.UseCompatibleStateImageBehavior = False
        Me.lvwPropositosCRubroEvaluacion.View = System.Windows.Forms.View.Details
        '
        'colPropositosCRubroEvaluacion
        '
        Me.colPropositosCRubroEvaluacion.Width = 300
        '
        'lblPropositosCRubroEvaluacion
        '
        Me.lblPropositosCRubroEvaluacion.Location = New System.Drawing.Point(3, 83)
        Me.lblPropositosCRubroEvaluacion.Name = StringDecoder.Decode(-2072610840)
        Me.lblPropositosCRubroEvaluacion.Size = New System.Drawing.Size(160, 20)
        ' This is the caption for lvwPropositosCRubroEvaluacion, at y 83, four pixels below the
        ' list's top.
        Me.lblPropositosCRubroEvaluacion.TabIndex = 5
        Me.lblPropositosCRubroEvaluacion.Text = StringDecoder.Decode(-2072610852)
        Me.lblPropositosCRubroEvaluacion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlPropositosCCanales
        '
        Me.pnlPropositosCCanales.Controls.Add(Me.txtPropositosCDescripcion)
        ' No child of pnlPropositosCCanales docks. Tab order is the text box (0), the list (1) and
        ' its two buttons (2, 3).
        Me.pnlPropositosCCanales.Controls.Add(Me.lblPropositosCDescripcionA)
        Me.pnlPropositosCCanales.Controls.Add(Me.lvwCamposTema)
        Me.pnlPropositosCCanales.Controls.Add(Me.lblGradoEscala)
        Me.pnlPropositosCCanales.Controls.Add(Me.cmdPropositosCEscaladegraduacion)
        Me.pnlPropositosCCanales.Controls.Add(Me.cmdPropositosCCriteriosdegraduacion)
        Me.pnlPropositosCCanales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPropositosCCanales.Location = New System.Drawing.Point(0, 52)
        ' Like pnlPropositosC and mnuCampoMultimodal, the panel is named from its own Decode
        ' argument rather than by the prefix-and-number pattern of the per-type panels.
        Me.pnlPropositosCCanales.Name = StringDecoder.Decode(-2072610875)
        Me.pnlPropositosCCanales.Size = New System.Drawing.Size(664, 460)
        Me.pnlPropositosCCanales.TabIndex = 128
        Me.pnlPropositosCCanales.Visible = False
        '
        'txtPropositosCDescripcion
        '
        Me.txtPropositosCDescripcion.Location = New System.Drawing.Point(169, 2)
        ' The box is multiline with a vertical scroll bar and no MaxLength, so it accepts up to
        ' the 32767-character default. As with txtPropositosCTexto, Enter goes to the form's
        ' AcceptButton if one is set.
        Me.txtPropositosCDescripcion.Multiline = True
        Me.txtPropositosCDescripcion.Name = StringDecoder.Decode(-2072611288)
        Me.txtPropositosCDescripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPropositosCDescripcion.Size = New System.Drawing.Size(339, 83)
        Me.txtPropositosCDescripcion.TabIndex = 0
        Me.txtPropositosCDescripcion.Tag = StringDecoder.Decode(-2072611301)
        '
        'lblPropositosCDescripcionA
        '
        Me.lblPropositosCDescripcionA.Location = New System.Drawing.Point(3, 4)
        Me.lblPropositosCDescripcionA.Name = StringDecoder.Decode(-2072611317)
        Me.lblPropositosCDescripcionA.Size = New System.Drawing.Size(160, 15)
        Me.lblPropositosCDescripcionA.TabIndex = 0
        Me.lblPropositosCDescripcionA.Text = StringDecoder.Decode(-2072611206)
        Me.lblPropositosCDescripcionA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvwCamposTema
        '
        Me.lvwCamposTema.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader79})
        Me.lvwCamposTema.FullRowSelect = True
        Me.lvwCamposTema.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwCamposTema.HideSelection = False
        ' The list starts at y 90, five pixels under the description box, which ends at 2 + 83 =
        ' 85.
        Me.lvwCamposTema.Location = New System.Drawing.Point(169, 90)
        Me.lvwCamposTema.MultiSelect = False
        Me.lvwCamposTema.Name = StringDecoder.Decode(-2072611230)
        Me.lvwCamposTema.Size = New System.Drawing.Size(339, 96)
        Me.lvwCamposTema.TabIndex = 1
        Me.lvwCamposTema.UseCompatibleStateImageBehavior = False
        Me.lvwCamposTema.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader79
        '
        Me.ColumnHeader79.Width = 300
        '
        'lblGradoEscala
        '
        Me.lblGradoEscala.Location = New System.Drawing.Point(3, 94)
        ' This is the caption for lvwCamposTema; at 36 pixels tall it allows two lines.
        Me.lblGradoEscala.Name = StringDecoder.Decode(-2072611256)
        Me.lblGradoEscala.Size = New System.Drawing.Size(160, 36)
        Me.lblGradoEscala.TabIndex = 2
        Me.lblGradoEscala.Text = StringDecoder.Decode(-2072611137)
        Me.lblGradoEscala.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdPropositosCEscaladegraduacion
        '
        Me.cmdPropositosCEscaladegraduacion.BackColor = System.Drawing.SystemColors.Control
        ' The two buttons sit at x 514 beside lvwCamposTema, at y 89 and 111, and are tabbed after
        ' the list as 2 and 3.
        Me.cmdPropositosCEscaladegraduacion.Location = New System.Drawing.Point(514, 89)
        Me.cmdPropositosCEscaladegraduacion.Name = StringDecoder.Decode(-2072611180)
        Me.cmdPropositosCEscaladegraduacion.Size = New System.Drawing.Size(27, 23)
        Me.cmdPropositosCEscaladegraduacion.TabIndex = 2
        Me.cmdPropositosCEscaladegraduacion.UseVisualStyleBackColor = False
        '
        'cmdPropositosCCriteriosdegraduacion
        '
        Me.cmdPropositosCCriteriosdegraduacion.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPropositosCCriteriosdegraduacion.Location = New System.Drawing.Point(514, 111)
        Me.cmdPropositosCCriteriosdegraduacion.Name = StringDecoder.Decode(-2072611080)
        Me.cmdPropositosCCriteriosdegraduacion.Size = New System.Drawing.Size(27, 23)
        Me.cmdPropositosCCriteriosdegraduacion.TabIndex = 3
        Me.cmdPropositosCCriteriosdegraduacion.UseVisualStyleBackColor = False
        '
        'pnlAmbitos
        '
        Me.pnlAmbitos.Controls.Add(Me.pnPropositosCAmbito)
        ' The panel holds only two children, the option group and its caption. Like PnlGrado and
        ' footerPanel, it starts at y 27 and is 485 high because of its place in the form's
        ' z-order.
        Me.pnlAmbitos.Controls.Add(Me.lblPropositosCAmbito)
        Me.pnlAmbitos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAmbitos.Location = New System.Drawing.Point(0, 27)
        Me.pnlAmbitos.Name = StringDecoder.Decode(-2072611091)
        Me.pnlAmbitos.Size = New System.Drawing.Size(664, 485)
        Me.pnlAmbitos.TabIndex = 129
        Me.pnlAmbitos.Tag = ""
        Me.pnlAmbitos.Visible = False
        '
        'pnPropositosCAmbito
        '
        Me.pnPropositosCAmbito.Controls.Add(Me.optPropositosCOpcionContenido)
        ' The two options sit 23 pixels apart (4 and 27) in a 200 by 48 group. As the only radio
        ' buttons in this container, they form their own exclusive pair, and neither starts
        ' checked.
        Me.pnPropositosCAmbito.Controls.Add(Me.optPropositosCOpcionCampo)
        Me.pnPropositosCAmbito.Location = New System.Drawing.Point(169, 0)
        Me.pnPropositosCAmbito.Name = StringDecoder.Decode(-2072611120)
        Me.pnPropositosCAmbito.Size = New System.Drawing.Size(200, 48)
        Me.pnPropositosCAmbito.TabIndex = 0
        Me.pnPropositosCAmbito.Tag = StringDecoder.Decode(-2072612557)
        '
        'optPropositosCOpcionContenido
        '
        Me.optPropositosCOpcionContenido.AutoSize = True
        Me.optPropositosCOpcionContenido.Location = New System.Drawing.Point(4, 27)
        Me.optPropositosCOpcionContenido.Name = StringDecoder.Decode(-2072612573)
        Me.optPropositosCOpcionContenido.Size = New System.Drawing.Size(123, 17)
        Me.optPropositosCOpcionContenido.TabIndex = 1
        Me.optPropositosCOpcionContenido.TabStop = True
        ' It uses the same Decode argument as filterAllRadio and sortAscRadio, while its partner
        ' optPropositosCOpcionCampo shares one with filterActiveRadio and sortDescRadio, so those
        ' three option pairs show the same captions.
        Me.optPropositosCOpcionContenido.Text = StringDecoder.Decode(-2072612606)
        Me.optPropositosCOpcionContenido.UseVisualStyleBackColor = True
        '
        'optPropositosCOpcionCampo
        '
        Me.optPropositosCOpcionCampo.AutoSize = True
        Me.optPropositosCOpcionCampo.Location = New System.Drawing.Point(4, 4)
        Me.optPropositosCOpcionCampo.Name = StringDecoder.Decode(-2072612498)
        Me.optPropositosCOpcionCampo.Size = New System.Drawing.Size(121, 17)
        Me.optPropositosCOpcionCampo.TabIndex = 0
        Me.optPropositosCOpcionCampo.TabStop = True
        Me.optPropositosCOpcionCampo.Text = StringDecoder.Decode(-2072612543)
        Me.optPropositosCOpcionCampo.UseVisualStyleBackColor = True
        '
        'lblPropositosCAmbito
        '
        Me.lblPropositosCAmbito.Location = New System.Drawing.Point(3, 4)
        Me.lblPropositosCAmbito.Name = StringDecoder.Decode(-2072612440)
        Me.lblPropositosCAmbito.Size = New System.Drawing.Size(160, 15)
        Me.lblPropositosCAmbito.TabIndex = 6
        ' It uses the same Decode argument as filterLabel, rangeLabel and sortLabel, so all four
        ' captions read the same.
        Me.lblPropositosCAmbito.Text = StringDecoder.Decode(-2072612449)
        Me.lblPropositosCAmbito.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlActividadFiltro
        '
        Me.pnlActividadFiltro.Controls.Add(Me.filterPanel)
        ' When shown, the panel displays a one-row list with its button and caption at the top.
        ' filterPanel and filterLabel, lower down, start hidden inside it.
        Me.pnlActividadFiltro.Controls.Add(Me.filterLabel)
        Me.pnlActividadFiltro.Controls.Add(Me.cmdActividad)
        Me.pnlActividadFiltro.Controls.Add(Me.activityList)
        Me.pnlActividadFiltro.Controls.Add(Me.titleLabel)
        Me.pnlActividadFiltro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActividadFiltro.Location = New System.Drawing.Point(0, 52)
        ' Despite its name, pnlActividadFiltro is the panel for acTipoActividad.Comprensión, named
        ' with the same prefix-and-number pattern as pnlLibro.
        Me.pnlActividadFiltro.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.Comprensión)
        Me.pnlActividadFiltro.Size = New System.Drawing.Size(664, 460)
        Me.pnlActividadFiltro.TabIndex = 130
        Me.pnlActividadFiltro.Tag = ""
        Me.pnlActividadFiltro.Visible = False
        '
        'filterPanel
        '
        Me.filterPanel.Controls.Add(Me.filterAllRadio)
        Me.filterPanel.Controls.Add(Me.filterActiveRadio)
        ' The group copies the 200 by 48 two-option layout of pnPropositosCAmbito, placed lower at
        ' y 58.
        Me.filterPanel.Location = New System.Drawing.Point(169, 58)
        Me.filterPanel.Name = StringDecoder.Decode(-2072612372)
        Me.filterPanel.Size = New System.Drawing.Size(200, 48)
        Me.filterPanel.TabIndex = 0
        Me.filterPanel.Tag = StringDecoder.Decode(-2072612402)
        ' Hidden controls are skipped by Tab, so although filterPanel holds TabIndex 0, focus in
        ' this panel starts at activityList until filterPanel is shown.
        Me.filterPanel.Visible = False
        '
        'filterAllRadio
        '
        Me.filterAllRadio.AutoSize = True
        Me.filterAllRadio.Location = New System.Drawing.Point(4, 27)
        Me.filterAllRadio.Name = StringDecoder.Decode(-2072612802)
        Me.filterAllRadio.Size = New System.Drawing.Size(123, 17)
        Me.filterAllRadio.TabIndex = 1
        Me.filterAllRadio.TabStop = True
        Me.filterAllRadio.Text = StringDecoder.Decode(-2072612606)
        Me.filterAllRadio.UseVisualStyleBackColor = True
        '
        'filterActiveRadio
        '
        Me.filterActiveRadio.AutoSize = True
        Me.filterActiveRadio.Location = New System.Drawing.Point(4, 4)
        Me.filterActiveRadio.Name = StringDecoder.Decode(-2072612848)
        Me.filterActiveRadio.Size = New System.Drawing.Size(121, 17)
        Me.filterActiveRadio.TabIndex = 0
        Me.filterActiveRadio.TabStop = True
        Me.filterActiveRadio.Text = StringDecoder.Decode(-2072612543)
        Me.filterActiveRadio.UseVisualStyleBackColor = True
        '
        'filterLabel
        '
        Me.filterLabel.Location = New System.Drawing.Point(3, 62)
        Me.filterLabel.Name = StringDecoder.Decode(-2072612750)
        Me.filterLabel.Size = New System.Drawing.Size(160, 15)
        Me.filterLabel.TabIndex = 6
        Me.filterLabel.Text = StringDecoder.Decode(-2072612449)
        Me.filterLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' The label is hidden together with filterPanel; its y of 62 is filterPanel's 58 plus the
        ' 4-pixel caption drop used in the other option-pair panels.
        Me.filterLabel.Visible = False
        '
        'cmdActividad
        '
        Me.cmdActividad.BackColor = System.Drawing.SystemColors.Control
        ' The side button for the one-row list sits at 514: 169 + 339 = 508, plus 6.
        Me.cmdActividad.Location = New System.Drawing.Point(514, 2)
        Me.cmdActividad.Name = StringDecoder.Decode(-2072612775)
        Me.cmdActividad.Size = New System.Drawing.Size(27, 23)
        Me.cmdActividad.TabIndex = 2
        Me.cmdActividad.UseVisualStyleBackColor = False
        '
        'activityList
        '
        Me.activityList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.activityListColumn})
        Me.activityList.FullRowSelect = True
        Me.activityList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.activityList.HideSelection = False
        Me.activityList.Location = New System.Drawing.Point(169, 3)
        Me.activityList.MultiSelect = False
        Me.activityList.Name = StringDecoder.Decode(-2072612787)
        ' This is a one-row list like lvwCampoNivelEducativo: 22 high with Scrollable False, so
        ' only its first item is visible.
        Me.activityList.Scrollable = False
        Me.activityList.Size = New System.Drawing.Size(339, 22)
        Me.activityList.TabIndex = 1
        Me.activityList.UseCompatibleStateImageBehavior = False
        Me.activityList.View = System.Windows.Forms.View.Details
        '
        'activityListColumn
        '
        Me.activityListColumn.Width = 300
        '
        'titleLabel
        '
        Me.titleLabel.Location = New System.Drawing.Point(3, 7)
        Me.titleLabel.Name = StringDecoder.Decode(-2072612701)
        Me.titleLabel.Size = New System.Drawing.Size(160, 20)
        Me.titleLabel.TabIndex = 9
        ' It uses the same Decode argument as detailLabel in headerPanel, so the two captions read
        ' the same.
        Me.titleLabel.Text = StringDecoder.Decode(-2072612714)
        Me.titleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlActividadEstado
        '
        Me.pnlActividadEstado.Controls.Add(Me.cmdActividadEstado)
        Me.pnlActividadEstado.Controls.Add(Me.lvwActEstado)
        Me.pnlActividadEstado.Controls.Add(Me.lblEstado)
        Me.pnlActividadEstado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActividadEstado.Location = New System.Drawing.Point(0, 52)
        ' The panel is named from its own Decode argument. Its layout repeats the one-row list,
        ' button and caption of pnlActividadFiltro without the hidden filter group.
        Me.pnlActividadEstado.Name = StringDecoder.Decode(-2072612624)
        Me.pnlActividadEstado.Size = New System.Drawing.Size(664, 460)
        Me.pnlActividadEstado.TabIndex = 132
        Me.pnlActividadEstado.Visible = False
        '
        'cmdActividadEstado
        '
        Me.cmdActividadEstado.BackColor = System.Drawing.SystemColors.Control
        Me.cmdActividadEstado.Location = New System.Drawing.Point(514, 2)
        Me.cmdActividadEstado.Name = StringDecoder.Decode(-2072612634)
        Me.cmdActividadEstado.Size = New System.Drawing.Size(27, 23)
        Me.cmdActividadEstado.TabIndex = 1
        Me.cmdActividadEstado.UseVisualStyleBackColor = False
        '
        'lvwActEstado
        '
        Me.lvwActEstado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader36})
        Me.lvwActEstado.FullRowSelect = True
        Me.lvwActEstado.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwActEstado.HideSelection = False
        Me.lvwActEstado.Location = New System.Drawing.Point(169, 3)
        Me.lvwActEstado.MultiSelect = False
        Me.lvwActEstado.Name = StringDecoder.Decode(-2072612662)
        ' This one-row list has the same setup as activityList; here the list has TabIndex 0 and
        ' the button 1.
        Me.lvwActEstado.Scrollable = False
        Me.lvwActEstado.Size = New System.Drawing.Size(339, 22)
        Me.lvwActEstado.TabIndex = 0
        Me.lvwActEstado.UseCompatibleStateImageBehavior = False
        Me.lvwActEstado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Width = 300
        '
        'lblEstado
        '
        Me.lblEstado.Location = New System.Drawing.Point(3, 7)
        Me.lblEstado.Name = StringDecoder.Decode(-2072612043)
        Me.lblEstado.Size = New System.Drawing.Size(160, 20)
        Me.lblEstado.TabIndex = 5
        ' The caption sits at y 7 beside the list at 3 and is 20 pixels tall.
        Me.lblEstado.Text = StringDecoder.Decode(-2072612072)
        Me.lblEstado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'headerPanel
        '
        Me.headerPanel.Controls.Add(Me.primaryButton)
        Me.headerPanel.Controls.Add(Me.detailList)
        Me.headerPanel.Controls.Add(Me.detailLabel)
        Me.headerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.headerPanel.Location = New System.Drawing.Point(0, 52)
        ' Despite its name, headerPanel is the panel for acTipoActividad.LaPalabraEscondida, with
        ' the one-row list, button and caption layout of pnlActividadFiltro.
        Me.headerPanel.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.LaPalabraEscondida)
        Me.headerPanel.Size = New System.Drawing.Size(664, 460)
        ' The panel shares TabIndex 130 with pnlActividadFiltro; among equal indexes, the order in
        ' the form's Controls collection decides.
        Me.headerPanel.TabIndex = 130
        Me.headerPanel.Tag = ""
        Me.headerPanel.Visible = False
        '
        'primaryButton
        '
        Me.primaryButton.BackColor = System.Drawing.SystemColors.Control
        ' This is the 27 by 23 side button at 514, tabbed after the list (2 after 1).
        Me.primaryButton.Location = New System.Drawing.Point(514, 2)
        Me.primaryButton.Name = StringDecoder.Decode(-2072611986)
        Me.primaryButton.Size = New System.Drawing.Size(27, 23)
        Me.primaryButton.TabIndex = 2
        Me.primaryButton.UseVisualStyleBackColor = False
        '
        'detailList
        '
        Me.detailList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.detailColumn})
        Me.detailList.FullRowSelect = True
        Me.detailList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.detailList.HideSelection = False
        Me.detailList.Location = New System.Drawing.Point(169, 3)
        Me.detailList.MultiSelect = False
        Me.detailList.Name = StringDecoder.Decode(-2072612014)
        ' This is another one-row list: 22 high, Scrollable False, with a single 300-wide column.
        Me.detailList.Scrollable = False
        Me.detailList.Size = New System.Drawing.Size(339, 22)
        Me.detailList.TabIndex = 1
        Me.detailList.UseCompatibleStateImageBehavior = False
        Me.detailList.View = System.Windows.Forms.View.Details
        '
        'detailColumn
        '
        Me.detailColumn.Width = 300
        '
        'detailLabel
        '
        Me.detailLabel.Location = New System.Drawing.Point(3, 7)
        Me.detailLabel.Name = StringDecoder.Decode(-2072611908)
        Me.detailLabel.Size = New System.Drawing.Size(160, 20)
        Me.detailLabel.TabIndex = 9
        ' The label shows the same caption text as titleLabel through the shared Decode argument.
        Me.detailLabel.Text = StringDecoder.Decode(-2072612714)
        Me.detailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optionsPanel
        '
        Me.optionsPanel.Controls.Add(Me.rangePanel)
        Me.optionsPanel.Controls.Add(Me.rangeLabel)
        Me.optionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.optionsPanel.Location = New System.Drawing.Point(0, 52)
        ' The panel is named from its own Decode argument. Both of its children, rangePanel and
        ' rangeLabel, start hidden, so showing this panel alone shows an empty area.
        Me.optionsPanel.Name = StringDecoder.Decode(-2072611933)
        Me.optionsPanel.Size = New System.Drawing.Size(664, 460)
        ' The panel shares TabIndex 129 with pnlAmbitos.
        Me.optionsPanel.TabIndex = 129
        Me.optionsPanel.Tag = ""
        Me.optionsPanel.Visible = False
        '
        'rangePanel
        '
        Me.rangePanel.Controls.Add(Me.rangeDailyRadio)
        Me.rangePanel.Controls.Add(Me.rangeWeeklyRadio)
        Me.rangePanel.Location = New System.Drawing.Point(169, 0)
        Me.rangePanel.Name = StringDecoder.Decode(-2072611959)
        Me.rangePanel.Size = New System.Drawing.Size(200, 48)
        Me.rangePanel.TabIndex = 0
        Me.rangePanel.Tag = StringDecoder.Decode(-2072611851)
        ' The group is hidden, like its caption rangeLabel. It has the same 200 by 48 two-option
        ' layout as pnPropositosCAmbito but with its own captions.
        Me.rangePanel.Visible = False
        '
        'rangeDailyRadio
        '
        Me.rangeDailyRadio.AutoSize = True
        ' This is the lower option, at y 27 with tab index 1, below its partner rangeWeeklyRadio
        ' at the top with 0. Neither starts checked.
        Me.rangeDailyRadio.Location = New System.Drawing.Point(4, 27)
        Me.rangeDailyRadio.Name = StringDecoder.Decode(-2072611867)
        Me.rangeDailyRadio.Size = New System.Drawing.Size(121, 17)
        Me.rangeDailyRadio.TabIndex = 1
        Me.rangeDailyRadio.TabStop = True
        Me.rangeDailyRadio.Text = StringDecoder.Decode(-2072611903)
        Me.rangeDailyRadio.UseVisualStyleBackColor = True
        '
        'rangeWeeklyRadio
        '
        Me.rangeWeeklyRadio.AutoSize = True
        Me.rangeWeeklyRadio.Location = New System.Drawing.Point(4, 4)
        Me.rangeWeeklyRadio.Name = StringDecoder.Decode(-2072612309)
        Me.rangeWeeklyRadio.Size = New System.Drawing.Size(116, 17)
        Me.rangeWeeklyRadio.TabIndex = 0
        Me.rangeWeeklyRadio.TabStop = True
        Me.rangeWeeklyRadio.Text = StringDecoder.Decode(-2072612329)
        Me.rangeWeeklyRadio.UseVisualStyleBackColor = True
        '
        'rangeLabel
        '
        Me.rangeLabel.Location = New System.Drawing.Point(3, 4)
        Me.rangeLabel.Name = StringDecoder.Decode(-2072612239)
        Me.rangeLabel.Size = New System.Drawing.Size(160, 15)
        Me.rangeLabel.TabIndex = 6
        Me.rangeLabel.Text = StringDecoder.Decode(-2072612449)
        Me.rangeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' The label is hidden and shares its caption with lblPropositosCAmbito, filterLabel and
        ' sortLabel.
        Me.rangeLabel.Visible = False
        '
        'detailPanel
        '
        Me.detailPanel.Controls.Add(Me.reminderList)
        Me.detailPanel.Controls.Add(Me.durationLabel)
        Me.detailPanel.Controls.Add(Me.durationTextBox)
        Me.detailPanel.Controls.Add(Me.statusLabel)
        Me.detailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.detailPanel.Location = New System.Drawing.Point(0, 52)
        ' Despite its name, detailPanel is the panel for acTipoActividad.Autoevaluación.
        Me.detailPanel.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.Autoevaluación)
        Me.detailPanel.Size = New System.Drawing.Size(664, 460)
        Me.detailPanel.TabIndex = 133
        Me.detailPanel.Visible = False
        '
        'reminderList
        '
        Me.reminderList.CheckBoxes = True
        ' CheckBoxes True puts a checkbox in front of every item, so each row carries its own
        ' Checked state apart from the single selection that MultiSelect False allows.
        Me.reminderList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.reminderColumn})
        Me.reminderList.FullRowSelect = True
        Me.reminderList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.reminderList.HideSelection = False
        Me.reminderList.Location = New System.Drawing.Point(170, 29)
        Me.reminderList.MultiSelect = False
        Me.reminderList.Name = StringDecoder.Decode(-2072612278)
        ' From (170, 29) the list reaches x 633 and y 408, making it the largest list on the form,
        ' and it still fits within the panel's 664 by 460 area.
        Me.reminderList.Size = New System.Drawing.Size(463, 379)
        Me.reminderList.TabIndex = 1
        Me.reminderList.UseCompatibleStateImageBehavior = False
        Me.reminderList.View = System.Windows.Forms.View.Details
        '
        'reminderColumn
        '
        Me.reminderColumn.Width = 400
        '
        'durationLabel
        '
        Me.durationLabel.Location = New System.Drawing.Point(4, 33)
        Me.durationLabel.Name = StringDecoder.Decode(-2072612162)
        ' This is the caption for reminderList, 78 pixels tall so a long caption can wrap over
        ' several lines. This panel's captions start at x 4 and end at 164, six pixels before its
        ' input column at 170.
        Me.durationLabel.Size = New System.Drawing.Size(160, 78)
        Me.durationLabel.TabIndex = 5
        Me.durationLabel.Text = StringDecoder.Decode(-2072612187)
        Me.durationLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'durationTextBox
        '
        Me.durationTextBox.Location = New System.Drawing.Point(170, 3)
        Me.durationTextBox.Name = StringDecoder.Decode(-2072612122)
        ' The narrow 65-pixel box sits at the top of the panel and is first in tab order;
        ' statusLabel at y 5 is its caption.
        Me.durationTextBox.Size = New System.Drawing.Size(65, 20)
        Me.durationTextBox.TabIndex = 0
        Me.durationTextBox.Tag = StringDecoder.Decode(-2072612151)
        '
        'statusLabel
        '
        Me.statusLabel.Location = New System.Drawing.Point(4, 5)
        Me.statusLabel.Name = StringDecoder.Decode(-2072621767)
        Me.statusLabel.Size = New System.Drawing.Size(160, 15)
        Me.statusLabel.TabIndex = 0
        Me.statusLabel.Tag = ""
        Me.statusLabel.Text = StringDecoder.Decode(-2072621784)
        Me.statusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'toolStrip2
        '
        Me.toolStrip2.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        ' The strip is reported to accessibility tools as a title bar, its grip is hidden and item
        ' tooltips are off. No items are added to it in this method, and it keeps the ToolStrip
        ' default of docking to the top.
        Me.toolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        ' y 27 plus its 25-pixel height gives the 52 at which the full-area panels in front of it
        ' in z-order begin.
        Me.toolStrip2.Location = New System.Drawing.Point(0, 27)
        Me.toolStrip2.Name = StringDecoder.Decode(-2072621807)
        Me.toolStrip2.ShowItemToolTips = False
        Me.toolStrip2.Size = New System.Drawing.Size(664, 25)
        Me.toolStrip2.TabIndex = 134
        '
        'footerPanel
        '
        Me.footerPanel.Controls.Add(Me.buttonPanel)
        Me.footerPanel.Controls.Add(Me.sortLabel)
        Me.footerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        ' Like PnlGrado and pnlAmbitos, it starts at y 27 and is 485 high for the same z-order
        ' reason. Its only contents are the sort option pair and a caption.
        Me.footerPanel.Location = New System.Drawing.Point(0, 27)
        Me.footerPanel.Name = StringDecoder.Decode(-2072621811)
        Me.footerPanel.Size = New System.Drawing.Size(664, 485)
        Me.footerPanel.TabIndex = 135
        Me.footerPanel.Tag = ""
        Me.footerPanel.Visible = False
        '
        'buttonPanel
        '
        Me.buttonPanel.Controls.Add(Me.sortAscRadio)
        Me.buttonPanel.Controls.Add(Me.sortDescRadio)
        ' This is the third copy of the 200 by 48 two-option layout; its radio captions are shared
        ' with pnPropositosCAmbito and filterPanel.
        Me.buttonPanel.Location = New System.Drawing.Point(169, 0)
        Me.buttonPanel.Name = StringDecoder.Decode(-2072621709)
        Me.buttonPanel.Size = New System.Drawing.Size(200, 48)
        Me.buttonPanel.TabIndex = 0
        Me.buttonPanel.Tag = StringDecoder.Decode(-2072621729)
        '
        'sortAscRadio
        '
        Me.sortAscRadio.AutoSize = True
        Me.sortAscRadio.Location = New System.Drawing.Point(4, 27)
        Me.sortAscRadio.Name = StringDecoder.Decode(-2072621745)
        Me.sortAscRadio.Size = New System.Drawing.Size(123, 17)
        Me.sortAscRadio.TabIndex = 1
        Me.sortAscRadio.TabStop = True
        Me.sortAscRadio.Text = StringDecoder.Decode(-2072612606)
        Me.sortAscRadio.UseVisualStyleBackColor = True
        '
        'sortDescRadio
        '
        Me.sortDescRadio.AutoSize = True
        Me.sortDescRadio.Location = New System.Drawing.Point(4, 4)
        Me.sortDescRadio.Name = StringDecoder.Decode(-2072621653)
        Me.sortDescRadio.Size = New System.Drawing.Size(121, 17)
        Me.sortDescRadio.TabIndex = 0
        Me.sortDescRadio.TabStop = True
        Me.sortDescRadio.Text = StringDecoder.Decode(-2072612543)
        Me.sortDescRadio.UseVisualStyleBackColor = True
        '
        'sortLabel
        '
        Me.sortLabel.Location = New System.Drawing.Point(3, 4)
        Me.sortLabel.Name = StringDecoder.Decode(-2072621673)
        Me.sortLabel.Size = New System.Drawing.Size(160, 15)
        Me.sortLabel.TabIndex = 6
        ' The caption text is shared with lblPropositosCAmbito, filterLabel and rangeLabel through
        ' one Decode argument.
        Me.sortLabel.Text = StringDecoder.Decode(-2072612449)
        Me.sortLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'searchPanel
        '
        Me.searchPanel.Controls.Add(Me.toolbarPanel)
        Me.searchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.searchPanel.Location = New System.Drawing.Point(0, 52)
        ' Despite its name, searchPanel is the panel for acTipoActividad.SoleMath. Its only child,
        ' toolbarPanel, is laid out much like pnlLibro's reportPanel.
        Me.searchPanel.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.SoleMath)
        ' The padding matches pnlLibro's: 664 - 10 - 10 = 644, the width toolbarPanel is given.
        Me.searchPanel.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.searchPanel.Size = New System.Drawing.Size(664, 460)
        Me.searchPanel.TabIndex = 136
        Me.searchPanel.Visible = False
        '
        'toolbarPanel
        '
        Me.toolbarPanel.AutoSize = True
        ' toolbarPanel's children do not dock. Tab order runs itemsList (0), acceptButton (1),
        ' cancelButton2 (2), descriptionText (3), noteTextBox (4), optionsList (5) and clearButton
        ' (6).
        Me.toolbarPanel.Controls.Add(Me.clearButton)
        Me.toolbarPanel.Controls.Add(Me.optionsList)
        Me.toolbarPanel.Controls.Add(Me.noteTextBox)
        Me.toolbarPanel.Controls.Add(Me.descriptionText)
        Me.toolbarPanel.Controls.Add(Me.codeLabel)
        Me.toolbarPanel.Controls.Add(Me.nameLabel)
        Me.toolbarPanel.Controls.Add(Me.descriptionLabel)
        Me.toolbarPanel.Controls.Add(Me.acceptButton)
        Me.toolbarPanel.Controls.Add(Me.cancelButton2)
        Me.toolbarPanel.Controls.Add(Me.itemsList)
        Me.toolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.toolbarPanel.Location = New System.Drawing.Point(10, 0)
        Me.toolbarPanel.Name = StringDecoder.Decode(-2072621600)
        ' Docked Top with AutoSize, only its height follows its children. noteTextBox ends at 130
        ' + 71 = 201 and optionsList starts at 208, both inside the 319 given. The rest of
        ' searchPanel's padded height stays empty below it.
        Me.toolbarPanel.Size = New System.Drawing.Size(644, 319)
        Me.toolbarPanel.TabIndex = 10
        '
        'clearButton
        '
        Me.clearButton.Location = New System.Drawing.Point(302, 208)
        ' The button sits right of optionsList at 158 + 138 = 296, plus 6 gives 302. Unlike the
        ' 27-pixel side buttons, it gets decoded Text and keeps visual-style colours.
        Me.clearButton.Name = StringDecoder.Decode(-2072621601)
        Me.clearButton.Size = New System.Drawing.Size(75, 23)
        Me.clearButton.TabIndex = 6
        Me.clearButton.Text = StringDecoder.Decode(-2072621626)
        Me.clearButton.UseVisualStyleBackColor = True
        '
        'optionsList
        '
        Me.optionsList.FormattingEnabled = True
        ' FormattingEnabled lets the ListBox apply its Format and FormatString settings when it
        ' turns items into display text.
        Me.optionsList.Location = New System.Drawing.Point(158, 208)
        Me.optionsList.Name = StringDecoder.Decode(-2072622038)
        Me.optionsList.Size = New System.Drawing.Size(138, 108)
        Me.optionsList.TabIndex = 5
        '
        'noteTextBox
        '
        Me.noteTextBox.Location = New System.Drawing.Point(158, 130)
        ' The box is multiline with MaxLength 255 but no scroll bars, so text taller than the
        ' 71-pixel box has no bar to reach it. As with the other MaxLength limits, text set in
        ' code is not truncated.
        Me.noteTextBox.MaxLength = 255
        Me.noteTextBox.Multiline = True
        Me.noteTextBox.Name = StringDecoder.Decode(-2072622061)
        Me.noteTextBox.Size = New System.Drawing.Size(339, 71)
        Me.noteTextBox.TabIndex = 4
        '
        'descriptionText
        '
        Me.descriptionText.Location = New System.Drawing.Point(158, 105)
        Me.descriptionText.Name = StringDecoder.Decode(-2072622073)
        ' Like searchTextBox in reportPanel, it is 465 wide and runs from x 158 to 623.
        Me.descriptionText.Size = New System.Drawing.Size(465, 20)
        Me.descriptionText.TabIndex = 3
        Me.descriptionText.Tag = ""
        '
        'codeLabel
        '
        Me.codeLabel.Location = New System.Drawing.Point(-7, 133)
        ' Despite its name, this is the caption at y 133 for noteTextBox at 130. It shares its
        ' text with lblPropositosCTexto.
        Me.codeLabel.Name = StringDecoder.Decode(-2072621971)
        Me.codeLabel.Size = New System.Drawing.Size(160, 15)
        Me.codeLabel.TabIndex = 0
        Me.codeLabel.Text = StringDecoder.Decode(-2072616734)
        Me.codeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'nameLabel
        '
        Me.nameLabel.Location = New System.Drawing.Point(-8, 107)
        Me.nameLabel.Name = StringDecoder.Decode(-2072622000)
        Me.nameLabel.Size = New System.Drawing.Size(160, 15)
        Me.nameLabel.TabIndex = 0
        ' Despite its name, this is the caption at y 107 for descriptionText at 105.
        Me.nameLabel.Text = StringDecoder.Decode(-2072622009)
        Me.nameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'descriptionLabel
        '
        Me.descriptionLabel.Location = New System.Drawing.Point(-8, 3)
        ' Despite its name, this is the caption at y 3 beside itemsList.
        Me.descriptionLabel.Name = StringDecoder.Decode(-2072621909)
        Me.descriptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.descriptionLabel.TabIndex = 0
        Me.descriptionLabel.Text = StringDecoder.Decode(-2072621922)
        Me.descriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'acceptButton
        '
        Me.acceptButton.BackColor = System.Drawing.SystemColors.Control
        ' The button sits beside itemsList at 158 + 339 = 497, plus 7 gives 504; cancelButton2
        ' sits right under it at y 26.
        Me.acceptButton.Location = New System.Drawing.Point(504, 3)
        Me.acceptButton.Name = StringDecoder.Decode(-2072621837)
        Me.acceptButton.Size = New System.Drawing.Size(27, 23)
        Me.acceptButton.TabIndex = 1
        Me.acceptButton.UseVisualStyleBackColor = False
        '
        'cancelButton2
        '
        Me.cancelButton2.BackColor = System.Drawing.SystemColors.Control
        Me.cancelButton2.Location = New System.Drawing.Point(504, 26)
        Me.cancelButton2.Name = StringDecoder.Decode(-2072621849)
        Me.cancelButton2.Size = New System.Drawing.Size(27, 23)
        Me.cancelButton2.TabIndex = 2
        Me.cancelButton2.UseVisualStyleBackColor = False
        '
        'itemsList
        '
        Me.itemsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader})
        Me.itemsList.FullRowSelect = True
        Me.itemsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.itemsList.HideSelection = False
        ' This is the first tab stop in toolbarPanel: a 339 by 96 single-column list that keeps
        ' the default scrolling.
        Me.itemsList.Location = New System.Drawing.Point(158, 3)
        Me.itemsList.MultiSelect = False
        Me.itemsList.Name = StringDecoder.Decode(-2072621880)
        Me.itemsList.Size = New System.Drawing.Size(339, 96)
        Me.itemsList.TabIndex = 0
        Me.itemsList.UseCompatibleStateImageBehavior = False
        Me.itemsList.View = System.Windows.Forms.View.Details
        '
        'columnHeader
        '
        Me.columnHeader.Width = 300
        '
        '_crosswordTextBox, _lettersList
        '
        Me._crosswordTextBox.Dock = System.Windows.Forms.DockStyle.Top
        ' Docked Right with a fixed width of 150, it takes a 150-pixel strip along pnlLibro's
        ' right side under _crosswordTextBox. Like the other underscore fields, both controls are
        ' configured but not created here.
        Me._lettersList.Dock = System.Windows.Forms.DockStyle.Right
        Me._lettersList.Width = 150
        '
        '_panelVestido
        '
        ' In each plain type panel the first control added fills the panel and the others stack
        ' above it.
        '
        Me._panelVestido.Controls.Add(Me._layerList)
        Me._panelVestido.Controls.Add(Me._templateList)
        Me._layerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._templateList.Dock = System.Windows.Forms.DockStyle.Top
        ' Each underscore panel is docked Fill, hidden and named by the shared prefix plus its
        ' type number. Unlike the panels created here, none of them was suspended at the start, so
        ' their layout is not held back while their children are docked.
        Me._panelVestido.Dock = System.Windows.Forms.DockStyle.Fill
        ' This one carries acTipoActividad.Vestido. The byte is appended as its decimal digits, so
        ' different type numbers always yield different names.
        Me._panelVestido.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.Vestido)
        Me._panelVestido.Visible = False
        '
        '_panelElejirAcertado
        '
        Me._panelElejirAcertado.Controls.Add(Me._answerList)
        Me._panelElejirAcertado.Controls.Add(Me._choiceLayerList)
        Me._answerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._choiceLayerList.Dock = System.Windows.Forms.DockStyle.Top
        Me._panelElejirAcertado.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelElejirAcertado.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.ElejirAcertado)
        Me._panelElejirAcertado.Visible = False
        '
        '_panelVerdaderoFalso
        '
        Me._panelVerdaderoFalso.Controls.Add(Me._trueFalseList)
        ' With a single Fill child and no padding set in this method, _trueFalseList covers the
        ' whole panel out to all four edges.
        Me._trueFalseList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelVerdaderoFalso.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelVerdaderoFalso.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.VerdaderoFalso)
        Me._panelVerdaderoFalso.Visible = False
        '
        '_panelPuzzleLetras
        '
        Me._panelPuzzleLetras.Controls.Add(Me._puzzleList)
        Me._puzzleList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelPuzzleLetras.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelPuzzleLetras.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.PuzzleLetras)
        Me._panelPuzzleLetras.Visible = False
        '
        '_panelOrdenar
        '
        Me._panelOrdenar.Controls.Add(Me._directionList)
        Me._directionList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelOrdenar.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelOrdenar.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.Ordenar)
        Me._panelOrdenar.Visible = False
        '
        '_panelEleccionMultiple
        '
        Me._panelEleccionMultiple.Controls.Add(Me._choiceImageList)
        Me._panelEleccionMultiple.Controls.Add(Me._choiceObjectList)
        Me._choiceImageList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._choiceObjectList.Dock = System.Windows.Forms.DockStyle.Top
        Me._panelEleccionMultiple.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelEleccionMultiple.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.EleccionMultiple)
        Me._panelEleccionMultiple.Visible = False
        '
        '_panelPalabrasCaidas
        '
        Me._panelPalabrasCaidas.Controls.Add(Me._fallingWordsImageList)
        Me._panelPalabrasCaidas.Controls.Add(Me._fallingWordsList)
        Me._fallingWordsImageList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fallingWordsList.Dock = System.Windows.Forms.DockStyle.Top
        Me._panelPalabrasCaidas.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelPalabrasCaidas.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.PalabrasCaidas)
        Me._panelPalabrasCaidas.Visible = False
        '
        '_panelContenidos
        '
        Me._panelContenidos.Controls.Add(Me._flashMessageList)
        ' Docking runs from the last child added: _readTextCheck takes the top strip, _readTextBox
        ' goes under it, _announcementImageList goes under that, and _flashMessageList fills what
        ' remains.
        Me._panelContenidos.Controls.Add(Me._announcementImageList)
        Me._panelContenidos.Controls.Add(Me._readTextBox)
        Me._panelContenidos.Controls.Add(Me._readTextCheck)
        Me._flashMessageList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._announcementImageList.Dock = System.Windows.Forms.DockStyle.Top
        Me._readTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me._readTextCheck.Dock = System.Windows.Forms.DockStyle.Top
        Me._panelContenidos.Dock = System.Windows.Forms.DockStyle.Fill
        ' This panel is named for acTipoActividad.Contenidos.
        Me._panelContenidos.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.Contenidos)
        Me._panelContenidos.Visible = False
        '
        '_panelArmarSecuencia
        '
        Me._panelArmarSecuencia.Controls.Add(Me._sequenceObjectList)
        Me._sequenceObjectList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelArmarSecuencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelArmarSecuencia.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.ArmarSecuencia)
        Me._panelArmarSecuencia.Visible = False
        '
        '_panelFigurasGeometricas
        '
        Me._panelFigurasGeometricas.Controls.Add(Me._shapeSegmentList)
        Me._shapeSegmentList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelFigurasGeometricas.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelFigurasGeometricas.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.FigurasGeometricas)
        Me._panelFigurasGeometricas.Visible = False
        '
        '_panelComponerAnimacion
        '
        Me._panelComponerAnimacion.Controls.Add(Me._animationList)
        Me._animationList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelComponerAnimacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelComponerAnimacion.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.ComponerAnimacion)
        Me._panelComponerAnimacion.Visible = False
        '
        '_panelFigurasActividades
        '
        Me._panelFigurasActividades.Controls.Add(Me._figureTypeList)
        Me._figureTypeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me._panelFigurasActividades.Dock = System.Windows.Forms.DockStyle.Fill
        ' This is the last of the twelve underscore panels; together with the six created here,
        ' that gives eighteen panels named by type number.
        Me._panelFigurasActividades.Name = StringResolver.Decode(-2072621476) & CByte(acTipoActividad.FigurasActividades)
        Me._panelFigurasActividades.Visible = False
        '
        'frmActividad
        '
        Me.ClientSize = New System.Drawing.Size(664, 512)
        ' Controls.Add appends to the form's collection, so each new child lands behind the
        ' controls already there in z-order. The order of these calls is the starting point that
        ' the SetChildIndex calls then rework.
        Me.Controls.Add(Me.searchPanel)
        Me.Controls.Add(Me.pnlPropositosC)
        Me.Controls.Add(Me.pnlLibro)
        Me.Controls.Add(Me.pnlActividadFiltro)
        Me.Controls.Add(Me.detailPanel)
        Me.Controls.Add(Me.mnuCampoMultimodal)
        Me.Controls.Add(Me.pnlPropositosCCanales)
        Me.Controls.Add(Me.optionsPanel)
        Me.Controls.Add(Me.headerPanel)
        Me.Controls.Add(Me.pnlActividadEstado)
        Me.Controls.Add(Me.toolStrip2)
        Me.Controls.Add(Me.cmdAyuda)
        Me.Controls.Add(Me.pnlSuperior)
        Me.Controls.Add(Me.PnlGrado)
        Me.Controls.Add(Me.footerPanel)
        Me.Controls.Add(Me.pnlAmbitos)
        ' The twelve underscore panels are added last and not moved by SetChildIndex, so they stay
        ' at the back of the z-order, behind every panel created here.
        Me.Controls.Add(Me._panelVestido)
        Me.Controls.Add(Me._panelElejirAcertado)
        Me.Controls.Add(Me._panelVerdaderoFalso)
        Me.Controls.Add(Me._panelPuzzleLetras)
        Me.Controls.Add(Me._panelOrdenar)
        Me.Controls.Add(Me._panelEleccionMultiple)
        Me.Controls.Add(Me._panelPalabrasCaidas)
        Me.Controls.Add(Me._panelContenidos)
        Me.Controls.Add(Me._panelArmarSecuencia)
        Me.Controls.Add(Me._panelFigurasGeometricas)
        Me.Controls.Add(Me._panelComponerAnimacion)
        Me.Controls.Add(Me._panelFigurasActividades)
        ' Like every control Name set in this method apart from the eighteen type panels, the
        ' form's Name comes from StringDecoder.Decode.
        Me.Name = StringDecoder.Decode(-2072621250)
        ' Each SetChildIndex call with 0 moves its control to the front of the z-order, so the
        ' last call wins. After all sixteen, searchPanel is at index 0 and the order down to
        ' pnlAmbitos at 15 matches the order in which they were added.
        Me.Controls.SetChildIndex(Me.pnlAmbitos, 0)
        Me.Controls.SetChildIndex(Me.footerPanel, 0)
        Me.Controls.SetChildIndex(Me.PnlGrado, 0)
        Me.Controls.SetChildIndex(Me.pnlSuperior, 0)
        Me.Controls.SetChildIndex(Me.cmdAyuda, 0)
        ' Docked children are laid out from the highest index down. pnlAmbitos, footerPanel and
        ' PnlGrado (15 to 13) are filled before toolStrip2 at index 10 takes its top strip,
        ' matching their y 27 and height 485. The Fill panels at 0 to 9 come after it, matching y
        ' 52 and height 460. Being in front of those three panels, toolStrip2 draws over their top
        ' 25 pixels.
        Me.Controls.SetChildIndex(Me.toolStrip2, 0)
        Me.Controls.SetChildIndex(Me.pnlActividadEstado, 0)
        Me.Controls.SetChildIndex(Me.headerPanel, 0)
        Me.Controls.SetChildIndex(Me.optionsPanel, 0)
        Me.Controls.SetChildIndex(Me.pnlPropositosCCanales, 0)
        Me.Controls.SetChildIndex(Me.mnuCampoMultimodal, 0)
        Me.Controls.SetChildIndex(Me.detailPanel, 0)
        Me.Controls.SetChildIndex(Me.pnlActividadFiltro, 0)
        Me.Controls.SetChildIndex(Me.pnlLibro, 0)
        Me.Controls.SetChildIndex(Me.pnlPropositosC, 0)
        Me.Controls.SetChildIndex(Me.searchPanel, 0)
        ' ResumeLayout(False) ends the suspension without an immediate pass, and the PerformLayout
        ' that follows runs one pass for that container. Every panel suspended at the start is
        ' resumed in this block, and the form is resumed last.
        Me.pnlSuperior.ResumeLayout(False)
        Me.pnlSuperior.PerformLayout()
        Me.pnlSuperiorLinea1.ResumeLayout(False)
        Me.pnlSuperiorLinea1.PerformLayout()
        Me.pnlLibro.ResumeLayout(False)
        Me.pnlLibro.PerformLayout()
        Me.reportPanel.ResumeLayout(False)
        Me.reportPanel.PerformLayout()
        Me.pnlContenidoCampo.ResumeLayout(False)
        Me.pnlContenidoCampo.PerformLayout()
        Me.pnlCampoAmbito.ResumeLayout(False)
        Me.pnlCampoAmbito.PerformLayout()
        Me.mnuCampoMultimodal.ResumeLayout(False)
        Me.mnuCampoMultimodal.PerformLayout()
        Me.pnlCampoContenedor.ResumeLayout(False)
        Me.pnlCampoContenedor.PerformLayout()
        Me.PnlGrado.ResumeLayout(False)
        Me.PnlGrado.PerformLayout()
        ' summaryPanel is resumed without a PerformLayout, as are pnlAmbitos, pnlActividadFiltro,
        ' pnlActividadEstado, headerPanel, optionsPanel and footerPanel, so they get no pass of
        ' their own at this point.
        Me.summaryPanel.ResumeLayout(False)
        Me.pnlPropositosC.ResumeLayout(False)
        Me.pnlPropositosC.PerformLayout()
        Me.pnlPropositosCCanales.ResumeLayout(False)
        Me.pnlPropositosCCanales.PerformLayout()
        Me.pnlAmbitos.ResumeLayout(False)
        Me.pnPropositosCAmbito.ResumeLayout(False)
        Me.pnPropositosCAmbito.PerformLayout()
        Me.pnlActividadFiltro.ResumeLayout(False)
        Me.filterPanel.ResumeLayout(False)
        Me.filterPanel.PerformLayout()
        Me.pnlActividadEstado.ResumeLayout(False)
        Me.headerPanel.ResumeLayout(False)
        Me.optionsPanel.ResumeLayout(False)
        Me.rangePanel.ResumeLayout(False)
        Me.rangePanel.PerformLayout()
        Me.detailPanel.ResumeLayout(False)
        Me.detailPanel.PerformLayout()
        Me.footerPanel.ResumeLayout(False)
        Me.buttonPanel.ResumeLayout(False)
        Me.buttonPanel.PerformLayout()
        Me.searchPanel.ResumeLayout(False)
        Me.searchPanel.PerformLayout()
        Me.toolbarPanel.ResumeLayout(False)
        Me.toolbarPanel.PerformLayout()
        ' The form resumes after every panel. Its PerformLayout then runs the docking pass over
        ' the z-order fixed above, placing toolStrip2 and sizing every full-area panel.
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
