Partial NotInheritable Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Panel01 = New System.Windows.Forms.Panel
        Me.Panel02 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.capPartidas = New objCaptura.Captura
        Me.Label08 = New System.Windows.Forms.Label
        Me.Panel04 = New System.Windows.Forms.Panel
        Me.DataGridView01 = New System.Windows.Forms.DataGridView
        Me.Panel09 = New System.Windows.Forms.Panel
        Me.Button04 = New System.Windows.Forms.Button
        Me.Button05 = New System.Windows.Forms.Button
        Me.Panel07 = New System.Windows.Forms.Panel
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.OptionCheck = New System.Windows.Forms.CheckBox
        Me.CheckBox01 = New System.Windows.Forms.CheckBox
        Me.Panel05 = New System.Windows.Forms.Panel
        Me.SecondPanel = New System.Windows.Forms.Panel
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.SecondaryRadio = New System.Windows.Forms.RadioButton
        Me.TertiaryRadio = New System.Windows.Forms.RadioButton
        Me.RadioButton01 = New System.Windows.Forms.RadioButton
        Me.DetailPanel = New System.Windows.Forms.Panel
        Me.TypeComboBox = New System.Windows.Forms.ComboBox
        Me.Panel06 = New System.Windows.Forms.Panel
        Me.TextBox02 = New System.Windows.Forms.TextBox
        Me.Button06 = New System.Windows.Forms.Button
        Me.TextBox01 = New System.Windows.Forms.TextBox
        Me.Label07 = New System.Windows.Forms.Label
        Me.Label03 = New System.Windows.Forms.Label
        Me.RadioButton02 = New System.Windows.Forms.RadioButton
        Me.RadioButton03 = New System.Windows.Forms.RadioButton
        Me.RadioButton04 = New System.Windows.Forms.RadioButton
        Me.Label04 = New System.Windows.Forms.Label
        Me.FirstPanel = New System.Windows.Forms.Panel
        Me.FlagCheck = New System.Windows.Forms.CheckBox
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.SecondaryCheck = New System.Windows.Forms.CheckBox
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel08 = New System.Windows.Forms.Panel
        Me.OptionsPanel = New System.Windows.Forms.Panel
        Me.SearchTextBox = New System.Windows.Forms.TextBox
        Me.SearchLabel = New System.Windows.Forms.Label
        Me.Button02 = New System.Windows.Forms.Button
        Me.Button03 = New System.Windows.Forms.Button
        Me.Label05 = New System.Windows.Forms.Label
        Me.Label06 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.FiscalCatalogControl = New DrataLor.ocxCatalogoFiscal
        Me.FiscalLabel = New System.Windows.Forms.Label
        Me.PaymentMethodControl = New DrataLor.ocxFormaPago
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SidePanel = New System.Windows.Forms.Panel
        Me.CurrencyLabel = New System.Windows.Forms.Label
        Me.CurrencyControl = New DrataLor.ocxMostrarMoneda
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.MoneyDisplay01 = New DrataLor.ocxMostrarMoneda
        Me.Label11 = New System.Windows.Forms.Label
        Me.CheckBox03 = New System.Windows.Forms.CheckBox
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.CheckBox02 = New System.Windows.Forms.CheckBox
        Me.TextBox04 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel03 = New System.Windows.Forms.Panel
        Me.CurrencyPanel = New System.Windows.Forms.Panel
        Me.ContactControl = New DrataLor.ocxPersonal
        Me.ContactLabel = New System.Windows.Forms.Label
        Me.CustomerPanel = New System.Windows.Forms.Panel
        Me.PersonControl = New DrataLor.ocxPersonal
        Me.PersonLabel = New System.Windows.Forms.Label
        Me.ContactPanel = New System.Windows.Forms.Panel
        Me.ActionButton = New System.Windows.Forms.Button
        Me.ValueTextBox = New System.Windows.Forms.TextBox
        Me.Label01 = New System.Windows.Forms.Label
        Me.ValueLabel = New System.Windows.Forms.Label
        Me.Button01 = New System.Windows.Forms.Button
        Me.Label02 = New System.Windows.Forms.Label
        Me.TextBox03 = New System.Windows.Forms.TextBox
        Me.Label09 = New System.Windows.Forms.Label
        Me.Panel01.SuspendLayout()
        Me.Panel02.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel04.SuspendLayout()
        CType(Me.DataGridView01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel09.SuspendLayout()
        Me.Panel07.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.Panel05.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.Panel06.SuspendLayout()
        Me.FirstPanel.SuspendLayout()
        Me.Panel08.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel03.SuspendLayout()
        Me.CurrencyPanel.SuspendLayout()
        Me.CustomerPanel.SuspendLayout()
        Me.ContactPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel01
        '
        Me.Panel01.Controls.Add(Me.Panel02)
        Me.Panel01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel01.Location = New System.Drawing.Point(0, 0)
        Me.Panel01.Name = "panelCotizacion"
        Me.Panel01.Size = New System.Drawing.Size(868, 493)
        Me.Panel01.TabIndex = 2
        '
        'Panel02
        '
        Me.Panel02.AutoScroll = True
        Me.Panel02.AutoScrollMinSize = New System.Drawing.Size(624, 0)
        Me.Panel02.Controls.Add(Me.Panel10)
        Me.Panel02.Controls.Add(Me.Panel04)
        Me.Panel02.Controls.Add(Me.Panel07)
        Me.Panel02.Controls.Add(Me.Panel08)
        Me.Panel02.Controls.Add(Me.Panel11)
        Me.Panel02.Controls.Add(Me.Panel03)
        Me.Panel02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel02.Location = New System.Drawing.Point(0, 0)
        Me.Panel02.Name = "panelCliente"
        Me.Panel02.Size = New System.Drawing.Size(868, 493)
        Me.Panel02.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.capPartidas)
        Me.Panel10.Controls.Add(Me.Label08)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 1004)
        Me.Panel10.Name = "panelDatosGenerales"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel10.Size = New System.Drawing.Size(851, 260)
        Me.Panel10.TabIndex = 5
        Me.Panel10.Visible = False
        '
        'capPartidas
        '
        Me.capPartidas.BackColor = System.Drawing.SystemColors.Control
        Me.capPartidas.Bloqueado = False
        Me.capPartidas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.capPartidas.ColorFondo = System.Drawing.Color.Empty
        Me.capPartidas.ColorTitulo = System.Drawing.Color.Empty
        Me.capPartidas.ColumnaSeleccionada = 0
        Me.capPartidas.Dibujar = False
        Me.capPartidas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.capPartidas.LineaSeleccionada = 0
        Me.capPartidas.Location = New System.Drawing.Point(5, 27)
        Me.capPartidas.Margin = New System.Windows.Forms.Padding(0)
        Me.capPartidas.Name = "capPartidas"
        Me.capPartidas.NombreColumnaSeleccionada = String.Empty
        Me.capPartidas.Size = New System.Drawing.Size(841, 228)
        Me.capPartidas.TabIndex = 0
        '
        'Label08
        '
        Me.Label08.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label08.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label08.Location = New System.Drawing.Point(5, 5)
        Me.Label08.Name = "lblPartidas"
        Me.Label08.Size = New System.Drawing.Size(841, 22)
        Me.Label08.TabIndex = 5
        Me.Label08.Text = "Partidas :"
        '
        'Panel04
        '
        Me.Panel04.Controls.Add(Me.DataGridView01)
        Me.Panel04.Controls.Add(Me.Panel09)
        Me.Panel04.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel04.Location = New System.Drawing.Point(0, 775)
        Me.Panel04.Name = "panelCuadroIVA"
        Me.Panel04.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel04.Size = New System.Drawing.Size(851, 229)
        Me.Panel04.TabIndex = 4
        '
        'DataGridView01
        '
        Me.DataGridView01.AllowUserToAddRows = False
        Me.DataGridView01.AllowUserToDeleteRows = False
        Me.DataGridView01.AllowUserToResizeRows = False
        Me.DataGridView01.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView01.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGridView01.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView01.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView01.ColumnHeadersHeight = 18
        Me.DataGridView01.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView01.EnableHeadersVisualStyles = False
        Me.DataGridView01.Location = New System.Drawing.Point(5, 5)
        Me.DataGridView01.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGridView01.MultiSelect = False
        Me.DataGridView01.Name = "dgvCuadroIVA"
        Me.DataGridView01.RowHeadersVisible = False
        Me.DataGridView01.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView01.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView01.RowTemplate.Height = 18
        Me.DataGridView01.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView01.ShowCellToolTips = False
        Me.DataGridView01.ShowEditingIcon = False
        Me.DataGridView01.Size = New System.Drawing.Size(808, 219)
        Me.DataGridView01.TabIndex = 0
        '
        'Panel09
        '
        Me.Panel09.AutoSize = True
        Me.Panel09.Controls.Add(Me.Button04)
        Me.Panel09.Controls.Add(Me.Button05)
        Me.Panel09.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel09.Location = New System.Drawing.Point(813, 5)
        Me.Panel09.Name = "panelBotonesResumen"
        Me.Panel09.Size = New System.Drawing.Size(33, 219)
        Me.Panel09.TabIndex = 1
        '
        'Button04
        '
        Me.Button04.BackColor = System.Drawing.SystemColors.Control
        Me.Button04.Location = New System.Drawing.Point(3, 25)
        Me.Button04.Name = "btnMostrarResumen"
        Me.Button04.Size = New System.Drawing.Size(27, 23)
        Me.Button04.TabIndex = 1
        Me.Button04.UseVisualStyleBackColor = False
        '
        'Button05
        '
        Me.Button05.BackColor = System.Drawing.SystemColors.Control
        Me.Button05.Location = New System.Drawing.Point(3, 3)
        Me.Button05.Name = "btnOcultarResumen"
        Me.Button05.Size = New System.Drawing.Size(27, 23)
        Me.Button05.TabIndex = 0
        Me.Button05.UseVisualStyleBackColor = False
        '
        'Panel07
        '
        Me.Panel07.AutoSize = True
        Me.Panel07.Controls.Add(Me.LeftPanel)
        Me.Panel07.Controls.Add(Me.Panel05)
        Me.Panel07.Controls.Add(Me.Label10)
        Me.Panel07.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel07.Location = New System.Drawing.Point(0, 514)
        Me.Panel07.Name = "panelIncluidoResumen"
        Me.Panel07.Size = New System.Drawing.Size(851, 261)
        Me.Panel07.TabIndex = 3
        '
        'LeftPanel
        '
        Me.LeftPanel.AutoSize = True
        Me.LeftPanel.Controls.Add(Me.OptionCheck)
        Me.LeftPanel.Controls.Add(Me.CheckBox01)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LeftPanel.Location = New System.Drawing.Point(0, 235)
        Me.LeftPanel.Name = "panelLeyenda"
        Me.LeftPanel.Size = New System.Drawing.Size(851, 26)
        Me.LeftPanel.TabIndex = 6
        '
        'OptionCheck
        '
        Me.OptionCheck.AutoSize = True
        Me.OptionCheck.Location = New System.Drawing.Point(371, 6)
        Me.OptionCheck.Name = "cbxLeyenda"
        Me.OptionCheck.Size = New System.Drawing.Size(141, 17)
        Me.OptionCheck.TabIndex = 2
        Me.OptionCheck.Tag = "LeyendaUnidades"
        Me.OptionCheck.Text = "Usar leyenda de unidades"
        Me.OptionCheck.UseVisualStyleBackColor = True
        Me.OptionCheck.Visible = False
        '
        'CheckBox01
        '
        Me.CheckBox01.AutoSize = True
        Me.CheckBox01.Location = New System.Drawing.Point(172, 6)
        Me.CheckBox01.Name = "cbxLeyenda2"
        Me.CheckBox01.Size = New System.Drawing.Size(193, 17)
        Me.CheckBox01.TabIndex = 2
        Me.CheckBox01.Tag = "ImprimirTiempoLetras"
        Me.CheckBox01.Text = "Imprimir tiempo de entrega en letras"
        Me.CheckBox01.UseVisualStyleBackColor = True
        Me.CheckBox01.Visible = False
        '
        'Panel05
        '
        Me.Panel05.AutoSize = True
        Me.Panel05.Controls.Add(Me.SecondPanel)
        Me.Panel05.Controls.Add(Me.FirstPanel)
        Me.Panel05.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel05.Location = New System.Drawing.Point(0, 22)
        Me.Panel05.Name = "panelImpuestosRetenidos"
        Me.Panel05.Size = New System.Drawing.Size(851, 213)
        Me.Panel05.TabIndex = 0
        Me.Panel05.Tag = String.Empty
        '
        'SecondPanel
        '
        Me.SecondPanel.AutoSize = True
        Me.SecondPanel.Controls.Add(Me.HeaderPanel)
        Me.SecondPanel.Controls.Add(Me.SecondaryRadio)
        Me.SecondPanel.Controls.Add(Me.TertiaryRadio)
        Me.SecondPanel.Controls.Add(Me.RadioButton01)
        Me.SecondPanel.Controls.Add(Me.DetailPanel)
        Me.SecondPanel.Controls.Add(Me.Panel06)
        Me.SecondPanel.Controls.Add(Me.RadioButton02)
        Me.SecondPanel.Controls.Add(Me.RadioButton03)
        Me.SecondPanel.Controls.Add(Me.RadioButton04)
        Me.SecondPanel.Controls.Add(Me.Label04)
        Me.SecondPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondPanel.Location = New System.Drawing.Point(0, 72)
        Me.SecondPanel.Name = "panelOpcionesAyuda"
        Me.SecondPanel.Size = New System.Drawing.Size(851, 141)
        Me.SecondPanel.TabIndex = 1
        Me.SecondPanel.Tag = "Notas"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.HeaderLabel)
        Me.HeaderPanel.Location = New System.Drawing.Point(273, 49)
        Me.HeaderPanel.Name = "panelOpcionesImpuesto"
        Me.HeaderPanel.Size = New System.Drawing.Size(340, 24)
        Me.HeaderPanel.TabIndex = 8
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Location = New System.Drawing.Point(3, 4)
        Me.HeaderLabel.Name = "laybelImpuestoIncluido"
        Me.HeaderLabel.Size = New System.Drawing.Size(43, 13)
        Me.HeaderLabel.TabIndex = 0
        Me.HeaderLabel.Tag = String.Empty
        Me.HeaderLabel.Text = "Incluido"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondaryRadio
        '
        Me.SecondaryRadio.AutoSize = True
        Me.SecondaryRadio.Location = New System.Drawing.Point(172, 52)
        Me.SecondaryRadio.Name = "rbtTipoIVA2"
        Me.SecondaryRadio.Size = New System.Drawing.Size(73, 17)
        Me.SecondaryRadio.TabIndex = 2
        Me.SecondaryRadio.TabStop = True
        Me.SecondaryRadio.Text = "Exento 0"
        Me.SecondaryRadio.UseVisualStyleBackColor = True
        '
        'TertiaryRadio
        '
        Me.TertiaryRadio.AutoSize = True
        Me.TertiaryRadio.Location = New System.Drawing.Point(172, 29)
        Me.TertiaryRadio.Name = "rbtTipoIVA0"
        Me.TertiaryRadio.Size = New System.Drawing.Size(66, 17)
        Me.TertiaryRadio.TabIndex = 1
        Me.TertiaryRadio.TabStop = True
        Me.TertiaryRadio.Text = "Neto 0%"
        Me.TertiaryRadio.UseVisualStyleBackColor = True
        '
        'RadioButton01
        '
        Me.RadioButton01.AutoSize = True
        Me.RadioButton01.Location = New System.Drawing.Point(172, 6)
        Me.RadioButton01.Name = "rbtTipoIVA1"
        Me.RadioButton01.Size = New System.Drawing.Size(95, 17)
        Me.RadioButton01.TabIndex = 0
        Me.RadioButton01.TabStop = True
        Me.RadioButton01.Text = "Tasa (16) IVA"
        Me.RadioButton01.UseVisualStyleBackColor = True
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.TypeComboBox)
        Me.DetailPanel.Location = New System.Drawing.Point(273, 25)
        Me.DetailPanel.Name = "panelLeyendaIVA"
        Me.DetailPanel.Size = New System.Drawing.Size(340, 24)
        Me.DetailPanel.TabIndex = 7
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(0, 1)
        Me.TypeComboBox.Name = "cbxLeyendaIVA"
        Me.TypeComboBox.Size = New System.Drawing.Size(175, 21)
        Me.TypeComboBox.TabIndex = 2
        '
        'Panel06
        '
        Me.Panel06.Controls.Add(Me.TextBox02)
        Me.Panel06.Controls.Add(Me.Button06)
        Me.Panel06.Controls.Add(Me.TextBox01)
        Me.Panel06.Controls.Add(Me.Label07)
        Me.Panel06.Controls.Add(Me.Label03)
        Me.Panel06.Location = New System.Drawing.Point(273, 4)
        Me.Panel06.Name = "panelPorcentajeIVA"
        Me.Panel06.Size = New System.Drawing.Size(340, 24)
        Me.Panel06.TabIndex = 6
        '
        'TextBox02
        '
        Me.TextBox02.Location = New System.Drawing.Point(181, 1)
        Me.TextBox02.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TextBox02.Name = "txtPorcentajeIVA"
        Me.TextBox02.Size = New System.Drawing.Size(36, 20)
        Me.TextBox02.TabIndex = 1
        Me.TextBox02.Tag = "IVA"
        '
        'Button06
        '
        Me.Button06.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button06.Location = New System.Drawing.Point(224, 1)
        Me.Button06.Name = "btnAyudaIVA"
        Me.Button06.Size = New System.Drawing.Size(113, 23)
        Me.Button06.TabIndex = 2
        Me.Button06.Text = "Ayuda leyenda IVA"
        Me.Button06.UseVisualStyleBackColor = True
        '
        'TextBox01
        '
        Me.TextBox01.Location = New System.Drawing.Point(0, 0)
        Me.TextBox01.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TextBox01.Name = "txtNumeroIVA"
        Me.TextBox01.Size = New System.Drawing.Size(36, 20)
        Me.TextBox01.TabIndex = 0
        Me.TextBox01.Tag = "IVA"
        '
        'Label07
        '
        Me.Label07.AutoSize = True
        Me.Label07.Location = New System.Drawing.Point(111, 4)
        Me.Label07.Name = "lblPorcentajeIVA"
        Me.Label07.Size = New System.Drawing.Size(64, 13)
        Me.Label07.TabIndex = 0
        Me.Label07.Tag = String.Empty
        Me.Label07.Text = "Porcentaje"
        Me.Label07.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label03
        '
        Me.Label03.AutoSize = True
        Me.Label03.Location = New System.Drawing.Point(42, 4)
        Me.Label03.Name = "lblImporteIVA"
        Me.Label03.Size = New System.Drawing.Size(43, 13)
        Me.Label03.TabIndex = 0
        Me.Label03.Tag = String.Empty
        Me.Label03.Text = "Incluido"
        Me.Label03.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RadioButton02
        '
        Me.RadioButton02.AutoSize = True
        Me.RadioButton02.Location = New System.Drawing.Point(172, 75)
        Me.RadioButton02.Name = "RadioButton8"
        Me.RadioButton02.Size = New System.Drawing.Size(91, 17)
        Me.RadioButton02.TabIndex = 3
        Me.RadioButton02.TabStop = True
        Me.RadioButton02.Text = "Sin detalles 3"
        Me.RadioButton02.UseVisualStyleBackColor = True
        '
        'RadioButton03
        '
        Me.RadioButton03.AutoSize = True
        Me.RadioButton03.Location = New System.Drawing.Point(172, 121)
        Me.RadioButton03.Name = "rbtTipoRET2"
        Me.RadioButton03.Size = New System.Drawing.Size(84, 17)
        Me.RadioButton03.TabIndex = 5
        Me.RadioButton03.TabStop = True
        Me.RadioButton03.Text = "Retención 3"
        Me.RadioButton03.UseVisualStyleBackColor = True
        Me.RadioButton03.Visible = False
        '
        'RadioButton04
        '
        Me.RadioButton04.AutoSize = True
        Me.RadioButton04.Location = New System.Drawing.Point(172, 98)
        Me.RadioButton04.Name = "rbtTipoRET0"
        Me.RadioButton04.Size = New System.Drawing.Size(98, 17)
        Me.RadioButton04.TabIndex = 4
        Me.RadioButton04.TabStop = True
        Me.RadioButton04.Text = "Retención 1+2"
        Me.RadioButton04.UseVisualStyleBackColor = True
        Me.RadioButton04.Visible = False
        '
        'Label04
        '
        Me.Label04.Location = New System.Drawing.Point(6, 7)
        Me.Label04.Name = "lblImpuesto"
        Me.Label04.Size = New System.Drawing.Size(160, 15)
        Me.Label04.TabIndex = 4
        Me.Label04.Text = "Impuestos :"
        Me.Label04.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstPanel
        '
        Me.FirstPanel.AutoSize = True
        Me.FirstPanel.Controls.Add(Me.FlagCheck)
        Me.FirstPanel.Controls.Add(Me.NameTextBox)
        Me.FirstPanel.Controls.Add(Me.SecondaryCheck)
        Me.FirstPanel.Controls.Add(Me.CodeTextBox)
        Me.FirstPanel.Controls.Add(Me.CodeLabel)
        Me.FirstPanel.Controls.Add(Me.InfoLabel)
        Me.FirstPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FirstPanel.Location = New System.Drawing.Point(0, 0)
        Me.FirstPanel.Name = "panelImpuestoRetenido"
        Me.FirstPanel.Size = New System.Drawing.Size(851, 72)
        Me.FirstPanel.TabIndex = 0
        '
        'FlagCheck
        '
        Me.FlagCheck.AutoSize = True
        Me.FlagCheck.Location = New System.Drawing.Point(172, 52)
        Me.FlagCheck.Name = "cbxSegundoRetenido"
        Me.FlagCheck.Size = New System.Drawing.Size(291, 17)
        Me.FlagCheck.TabIndex = 3
        Me.FlagCheck.Tag = "Retencion1"
        Me.FlagCheck.Text = "i.e. Servicios (Retención de 2/3 de IVA)"
        Me.FlagCheck.UseVisualStyleBackColor = True
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(485, 3)
        Me.NameTextBox.Name = "txtPorcentajeRetenido"
        Me.NameTextBox.Size = New System.Drawing.Size(115, 20)
        Me.NameTextBox.TabIndex = 1
        Me.NameTextBox.Tag = "Retencion1PorcentajeIVA"
        '
        'SecondaryCheck
        '
        Me.SecondaryCheck.AutoSize = True
        Me.SecondaryCheck.Location = New System.Drawing.Point(172, 29)
        Me.SecondaryCheck.Name = "cbxPrimerRetenido"
        Me.SecondaryCheck.Size = New System.Drawing.Size(305, 17)
        Me.SecondaryCheck.TabIndex = 2
        Me.SecondaryCheck.Tag = "Retencion2"
        Me.SecondaryCheck.Text = "i.e. Fletes (10% de IVA desde TX/EE.UU.)"
        Me.SecondaryCheck.UseVisualStyleBackColor = True
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(172, 3)
        Me.CodeTextBox.Name = "txtPrimerRetenido"
        Me.CodeTextBox.Size = New System.Drawing.Size(115, 20)
        Me.CodeTextBox.TabIndex = 0
        Me.CodeTextBox.Tag = "Retencion2PorcentajeIVA"
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(316, 6)
        Me.CodeLabel.Name = "lblPorcentaje"
        Me.CodeLabel.Size = New System.Drawing.Size(160, 15)
        Me.CodeLabel.TabIndex = 113
        Me.CodeLabel.Text = "Retención porcentaje IVA:"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(2, 6)
        Me.InfoLabel.Name = "lblImporte"
        Me.InfoLabel.Size = New System.Drawing.Size(160, 15)
        Me.InfoLabel.TabIndex = 113
        Me.InfoLabel.Text = "Retención importe IVA:"
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "lblIVA"
        Me.Label10.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(851, 22)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Impuestos e Impuestos retenidos:"
        '
        'Panel08
        '
        Me.Panel08.AutoSize = True
        Me.Panel08.Controls.Add(Me.OptionsPanel)
        Me.Panel08.Controls.Add(Me.Button02)
        Me.Panel08.Controls.Add(Me.Button03)
        Me.Panel08.Controls.Add(Me.Label05)
        Me.Panel08.Controls.Add(Me.Label06)
        Me.Panel08.Controls.Add(Me.Label14)
        Me.Panel08.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel08.Location = New System.Drawing.Point(0, 388)
        Me.Panel08.Name = "panelDescuentosRecargos"
        Me.Panel08.Size = New System.Drawing.Size(851, 126)
        Me.Panel08.TabIndex = 2
        Me.Panel08.Visible = False
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.SearchTextBox)
        Me.OptionsPanel.Controls.Add(Me.SearchLabel)
        Me.OptionsPanel.Location = New System.Drawing.Point(5, 87)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(535, 36)
        Me.OptionsPanel.TabIndex = 2
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(167, 3)
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.Size = New System.Drawing.Size(84, 20)
        Me.SearchTextBox.TabIndex = 0
        Me.SearchTextBox.Tag = String.Empty
        '
        'SearchLabel
        '
        Me.SearchLabel.Location = New System.Drawing.Point(-3, 6)
        Me.SearchLabel.Name = "SearchLabel"
        Me.SearchLabel.Size = New System.Drawing.Size(160, 28)
        Me.SearchLabel.TabIndex = 113
        Me.SearchLabel.Text = String.Empty
        Me.SearchLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button02
        '
        Me.Button02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button02.Location = New System.Drawing.Point(172, 59)
        Me.Button02.Name = "btnBuscarCliente"
        Me.Button02.Size = New System.Drawing.Size(318, 22)
        Me.Button02.TabIndex = 1
        Me.Button02.Text = "No ocultar"
        Me.Button02.UseVisualStyleBackColor = False
        '
        'Button03
        '
        Me.Button03.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button03.Location = New System.Drawing.Point(172, 31)
        Me.Button03.Name = "btnOcultarFichaCliente"
        Me.Button03.Size = New System.Drawing.Size(318, 22)
        Me.Button03.TabIndex = 0
        Me.Button03.Text = "No ocultar"
        Me.Button03.UseVisualStyleBackColor = False
        '
        'Label05
        '
        Me.Label05.Location = New System.Drawing.Point(6, 64)
        Me.Label05.Name = "lblEmail0"
        Me.Label05.Size = New System.Drawing.Size(160, 15)
        Me.Label05.TabIndex = 1
        Me.Label05.Text = "E-mail :"
        Me.Label05.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label06
        '
        Me.Label06.Location = New System.Drawing.Point(6, 36)
        Me.Label06.Name = "lblCliente0"
        Me.Label06.Size = New System.Drawing.Size(160, 15)
        Me.Label06.TabIndex = 1
        Me.Label06.Text = "Cliente :"
        Me.Label06.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "lblDatosGenerales"
        Me.Label14.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Label14.Size = New System.Drawing.Size(240, 16)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Cliente :"
        '
        'Panel11
        '
        Me.Panel11.AutoSize = True
        Me.Panel11.Controls.Add(Me.Panel12)
        Me.Panel11.Controls.Add(Me.Panel15)
        Me.Panel11.Controls.Add(Me.Label13)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 181)
        Me.Panel11.Name = "Panel4"
        Me.Panel11.Size = New System.Drawing.Size(851, 207)
        Me.Panel11.TabIndex = 1
        Me.Panel11.Visible = False
        '
        'Panel12
        '
        Me.Panel12.AutoSize = True
        Me.Panel12.Controls.Add(Me.FooterPanel)
        Me.Panel12.Controls.Add(Me.SidePanel)
        Me.Panel12.Controls.Add(Me.Panel13)
        Me.Panel12.Controls.Add(Me.Panel14)
        Me.Panel12.Controls.Add(Me.BottomPanel)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 71)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel12.Size = New System.Drawing.Size(851, 136)
        Me.Panel12.TabIndex = 1
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.FiscalCatalogControl)
        Me.FooterPanel.Controls.Add(Me.FiscalLabel)
        Me.FooterPanel.Controls.Add(Me.PaymentMethodControl)
        Me.FooterPanel.Controls.Add(Me.TitleLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(5, 79)
        Me.FooterPanel.Name = "panelLeyendaCotizacion"
        Me.FooterPanel.Size = New System.Drawing.Size(841, 52)
        Me.FooterPanel.TabIndex = 2
        '
        'FiscalCatalogControl
        '
        Me.FiscalCatalogControl.CodigoFiscal = String.Empty
        Me.FiscalCatalogControl.Location = New System.Drawing.Point(167, 29)
        Me.FiscalCatalogControl.Name = "ocxCatalogoFiscal1"
        Me.FiscalCatalogControl.Size = New System.Drawing.Size(77, 20)
        Me.FiscalCatalogControl.TabIndex = 1
        '
        'FiscalLabel
        '
        Me.FiscalLabel.Location = New System.Drawing.Point(78, 32)
        Me.FiscalLabel.Name = "Label1"
        Me.FiscalLabel.Size = New System.Drawing.Size(83, 17)
        Me.FiscalLabel.TabIndex = 8
        Me.FiscalLabel.Text = "Linea D :"
        Me.FiscalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PaymentMethodControl
        '
        Me.PaymentMethodControl.BackColor = System.Drawing.SystemColors.Window
        Me.PaymentMethodControl.IndiceCliente = CType(0, Long)
        Me.PaymentMethodControl.IndiceFormaPago = CType(0, Long)
        Me.PaymentMethodControl.LeyendaFormaPago = String.Empty
        Me.PaymentMethodControl.Location = New System.Drawing.Point(167, 3)
        Me.PaymentMethodControl.Name = "ocxFormaPago1"
        Me.PaymentMethodControl.Size = New System.Drawing.Size(276, 20)
        Me.PaymentMethodControl.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(1, 6)
        Me.TitleLabel.Name = "lblLeyedaCotizacion2"
        Me.TitleLabel.Size = New System.Drawing.Size(160, 15)
        Me.TitleLabel.TabIndex = 6
        Me.TitleLabel.Text = "Forma pago :"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SidePanel
        '
        Me.SidePanel.AutoSize = True
        Me.SidePanel.Controls.Add(Me.CurrencyLabel)
        Me.SidePanel.Controls.Add(Me.CurrencyControl)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel.Location = New System.Drawing.Point(5, 50)
        Me.SidePanel.Name = "panelFooter"
        Me.SidePanel.Size = New System.Drawing.Size(841, 29)
        Me.SidePanel.TabIndex = 1
        '
        'CurrencyLabel
        '
        Me.CurrencyLabel.Location = New System.Drawing.Point(1, 8)
        Me.CurrencyLabel.Name = "lblleyendaPie"
        Me.CurrencyLabel.Size = New System.Drawing.Size(160, 18)
        Me.CurrencyLabel.TabIndex = 115
        Me.CurrencyLabel.Text = "Leyenda inferior :"
        Me.CurrencyLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CurrencyControl
        '
        Me.CurrencyControl.AutoSize = True
        Me.CurrencyControl.BackColor = System.Drawing.SystemColors.Window
        Me.CurrencyControl.Location = New System.Drawing.Point(167, 6)
        Me.CurrencyControl.Name = "txtLeyendaPie"
        Me.CurrencyControl.Size = New System.Drawing.Size(326, 20)
        Me.CurrencyControl.TabIndex = 0
        '
        'Panel13
        '
        Me.Panel13.AutoSize = True
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(5, 50)
        Me.Panel13.Name = "panelDatosPersona"
        Me.Panel13.Size = New System.Drawing.Size(841, 0)
        Me.Panel13.TabIndex = 4
        '
        'Panel14
        '
        Me.Panel14.AutoSize = True
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(5, 50)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(841, 0)
        Me.Panel14.TabIndex = 3
        '
        'BottomPanel
        '
        Me.BottomPanel.AutoSize = True
        Me.BottomPanel.Controls.Add(Me.MoneyDisplay01)
        Me.BottomPanel.Controls.Add(Me.Label11)
        Me.BottomPanel.Controls.Add(Me.CheckBox03)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BottomPanel.Location = New System.Drawing.Point(5, 5)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(841, 45)
        Me.BottomPanel.TabIndex = 0
        '
        'MoneyDisplay01
        '
        Me.MoneyDisplay01.AutoSize = True
        Me.MoneyDisplay01.BackColor = System.Drawing.SystemColors.Window
        Me.MoneyDisplay01.Location = New System.Drawing.Point(168, 22)
        Me.MoneyDisplay01.Name = "ocxMostrarMoneda5"
        Me.MoneyDisplay01.Size = New System.Drawing.Size(326, 20)
        Me.MoneyDisplay01.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 24)
        Me.Label11.Name = "lblLabelPesoVolumen"
        Me.Label11.Size = New System.Drawing.Size(156, 18)
        Me.Label11.TabIndex = 115
        Me.Label11.Text = "Etiquetas Peso/Volumen :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox03
        '
        Me.CheckBox03.AutoSize = True
        Me.CheckBox03.Location = New System.Drawing.Point(168, -1)
        Me.CheckBox03.Name = "cbxPesoVolumen"
        Me.CheckBox03.Size = New System.Drawing.Size(260, 17)
        Me.CheckBox03.TabIndex = 0
        Me.CheckBox03.Tag = "EtiquetasPesoVolumen"
        Me.CheckBox03.Text = "Imprimir etiquetas de Peso/Volumen"
        Me.CheckBox03.UseVisualStyleBackColor = True
        '
        'Panel15
        '
        Me.Panel15.AutoSize = True
        Me.Panel15.Controls.Add(Me.Label12)
        Me.Panel15.Controls.Add(Me.CheckBox02)
        Me.Panel15.Controls.Add(Me.TextBox04)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 22)
        Me.Panel15.Name = "panelTransito"
        Me.Panel15.Size = New System.Drawing.Size(851, 49)
        Me.Panel15.TabIndex = 0
        Me.Panel15.Visible = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(3, 6)
        Me.Label12.Name = "lblTransito"
        Me.Label12.Size = New System.Drawing.Size(160, 15)
        Me.Label12.TabIndex = 113
        Me.Label12.Text = "Tránsito :"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox02
        '
        Me.CheckBox02.AutoSize = True
        Me.CheckBox02.Location = New System.Drawing.Point(172, 29)
        Me.CheckBox02.Name = "ContenedorCampoTexto1"
        Me.CheckBox02.Size = New System.Drawing.Size(258, 17)
        Me.CheckBox02.TabIndex = 1
        Me.CheckBox02.Tag = "Transito"
        Me.CheckBox02.Text = String.Empty
        Me.CheckBox02.UseVisualStyleBackColor = True
        '
        'TextBox04
        '
        Me.TextBox04.Location = New System.Drawing.Point(172, 3)
        Me.TextBox04.Name = "ContenedorEtiqueta"
        Me.TextBox04.Size = New System.Drawing.Size(170, 20)
        Me.TextBox04.TabIndex = 0
        Me.TextBox04.Tag = "Transito"
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Label13.Size = New System.Drawing.Size(851, 22)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Forma pago :"
        '
        'Panel03
        '
        Me.Panel03.AutoSize = True
        Me.Panel03.Controls.Add(Me.CurrencyPanel)
        Me.Panel03.Controls.Add(Me.CustomerPanel)
        Me.Panel03.Controls.Add(Me.ContactPanel)
        Me.Panel03.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel03.Location = New System.Drawing.Point(0, 0)
        Me.Panel03.Name = "Panel03"
        Me.Panel03.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Panel03.Size = New System.Drawing.Size(851, 181)
        Me.Panel03.TabIndex = 0
        '
        'CurrencyPanel
        '
        Me.CurrencyPanel.AutoSize = True
        Me.CurrencyPanel.Controls.Add(Me.ContactControl)
        Me.CurrencyPanel.Controls.Add(Me.ContactLabel)
        Me.CurrencyPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CurrencyPanel.Location = New System.Drawing.Point(0, 143)
        Me.CurrencyPanel.Name = "panelAuxiliarVenta"
        Me.CurrencyPanel.Size = New System.Drawing.Size(851, 33)
        Me.CurrencyPanel.TabIndex = 2
        Me.CurrencyPanel.Visible = False
        '
        'ContactControl
        '
        Me.ContactControl.BackColor = System.Drawing.Color.Transparent
        Me.ContactControl.IndicePersonal = CType(0, Long)
        Me.ContactControl.Location = New System.Drawing.Point(173, 3)
        Me.ContactControl.Name = "AuxiliarVenta"
        Me.ContactControl.Size = New System.Drawing.Size(93, 20)
        Me.ContactControl.TabIndex = 0
        '
        'ContactLabel
        '
        Me.ContactLabel.Location = New System.Drawing.Point(5, 5)
        Me.ContactLabel.Name = "ContactLabel"
        Me.ContactLabel.Size = New System.Drawing.Size(160, 28)
        Me.ContactLabel.TabIndex = 122
        Me.ContactLabel.Text = String.Empty
        Me.ContactLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CustomerPanel
        '
        Me.CustomerPanel.AutoSize = True
        Me.CustomerPanel.Controls.Add(Me.PersonControl)
        Me.CustomerPanel.Controls.Add(Me.PersonLabel)
        Me.CustomerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerPanel.Location = New System.Drawing.Point(0, 110)
        Me.CustomerPanel.Name = "panelVendedor"
        Me.CustomerPanel.Size = New System.Drawing.Size(851, 33)
        Me.CustomerPanel.TabIndex = 1
        Me.CustomerPanel.Visible = False
        '
        'PersonControl
        '
        Me.PersonControl.BackColor = System.Drawing.Color.Transparent
        Me.PersonControl.IndicePersonal = CType(0, Long)
        Me.PersonControl.Location = New System.Drawing.Point(174, 3)
        Me.PersonControl.Name = "Vendedor"
        Me.PersonControl.Size = New System.Drawing.Size(93, 20)
        Me.PersonControl.TabIndex = 0
        '
        'PersonLabel
        '
        Me.PersonLabel.Location = New System.Drawing.Point(5, 5)
        Me.PersonLabel.Name = "PersonLabel"
        Me.PersonLabel.Size = New System.Drawing.Size(160, 28)
        Me.PersonLabel.TabIndex = 122
        Me.PersonLabel.Text = String.Empty
        Me.PersonLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContactPanel
        '
        Me.ContactPanel.AutoSize = True
        Me.ContactPanel.Controls.Add(Me.ActionButton)
        Me.ContactPanel.Controls.Add(Me.ValueTextBox)
        Me.ContactPanel.Controls.Add(Me.Label01)
        Me.ContactPanel.Controls.Add(Me.ValueLabel)
        Me.ContactPanel.Controls.Add(Me.Button01)
        Me.ContactPanel.Controls.Add(Me.Label02)
        Me.ContactPanel.Controls.Add(Me.TextBox03)
        Me.ContactPanel.Controls.Add(Me.Label09)
        Me.ContactPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContactPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContactPanel.Name = "panelAgente"
        Me.ContactPanel.Size = New System.Drawing.Size(851, 110)
        Me.ContactPanel.TabIndex = 0
        '
        'ActionButton
        '
        Me.ActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.ActionButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ActionButton.Location = New System.Drawing.Point(510, 3)
        Me.ActionButton.Name = "btnOcultarAgente"
        Me.ActionButton.Size = New System.Drawing.Size(152, 23)
        Me.ActionButton.TabIndex = 1
        Me.ActionButton.TabStop = False
        Me.ActionButton.Text = "No ocultar"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'ValueTextBox
        '
        Me.ValueTextBox.AcceptsReturn = True
        Me.ValueTextBox.Location = New System.Drawing.Point(173, 54)
        Me.ValueTextBox.Multiline = True
        Me.ValueTextBox.Name = "ContenedorCampoTexto0"
        Me.ValueTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ValueTextBox.Size = New System.Drawing.Size(373, 53)
        Me.ValueTextBox.TabIndex = 2
        Me.ValueTextBox.Tag = String.Empty
        '
        'Label01
        '
        Me.Label01.Location = New System.Drawing.Point(5, 33)
        Me.Label01.Name = "lblAgente"
        Me.Label01.Size = New System.Drawing.Size(160, 15)
        Me.Label01.TabIndex = 120
        Me.Label01.Text = "Agente :"
        Me.Label01.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ValueLabel
        '
        Me.ValueLabel.Location = New System.Drawing.Point(6, 55)
        Me.ValueLabel.Name = "lblCantidadCaracteresAgente"
        Me.ValueLabel.Size = New System.Drawing.Size(160, 15)
        Me.ValueLabel.TabIndex = 120
        Me.ValueLabel.Text = "Carac. restantes :"
        Me.ValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button01
        '
        Me.Button01.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button01.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button01.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button01.Location = New System.Drawing.Point(486, 5)
        Me.Button01.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Button01.Name = "btnAyudaRetenido1"
        Me.Button01.Size = New System.Drawing.Size(21, 20)
        Me.Button01.TabIndex = 6
        Me.Button01.TabStop = False
        Me.Button01.Text = "?"
        Me.Button01.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button01.UseVisualStyleBackColor = False
        Me.Button01.Visible = False
        '
        'Label02
        '
        Me.Label02.AutoSize = True
        Me.Label02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label02.Location = New System.Drawing.Point(170, 33)
        Me.Label02.Name = "lblContadorDatosVendedor"
        Me.Label02.Size = New System.Drawing.Size(93, 13)
        Me.Label02.TabIndex = 120
        Me.Label02.Text = "Agente :"
        '
        'TextBox03
        '
        Me.TextBox03.Location = New System.Drawing.Point(173, 5)
        Me.TextBox03.Name = "txtLeyendaRetenido1"
        Me.TextBox03.Size = New System.Drawing.Size(307, 20)
        Me.TextBox03.TabIndex = 0
        Me.TextBox03.Tag = "LeyendaRetenida1"
        '
        'Label09
        '
        Me.Label09.Location = New System.Drawing.Point(7, 8)
        Me.Label09.Name = "lblLeyendasImpuestos1"
        Me.Label09.Size = New System.Drawing.Size(160, 15)
        Me.Label09.TabIndex = 113
        Me.Label09.Text = "Leyenda :"
        Me.Label09.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LineCaptureControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel01)
        Me.DoubleBuffered = True
        Me.Name = "LineCaptureControl"
        Me.Size = New System.Drawing.Size(868, 493)
        Me.Panel01.ResumeLayout(False)
        Me.Panel02.ResumeLayout(False)
        Me.Panel02.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel04.ResumeLayout(False)
        Me.Panel04.PerformLayout()
        CType(Me.DataGridView01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel09.ResumeLayout(False)
        Me.Panel07.ResumeLayout(False)
        Me.Panel07.PerformLayout()
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.Panel05.ResumeLayout(False)
        Me.Panel05.PerformLayout()
        Me.SecondPanel.ResumeLayout(False)
        Me.SecondPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.Panel06.ResumeLayout(False)
        Me.Panel06.PerformLayout()
        Me.FirstPanel.ResumeLayout(False)
        Me.FirstPanel.PerformLayout()
        Me.Panel08.ResumeLayout(False)
        Me.Panel08.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.SidePanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel03.ResumeLayout(False)
        Me.Panel03.PerformLayout()
        Me.CurrencyPanel.ResumeLayout(False)
        Me.CustomerPanel.ResumeLayout(False)
        Me.ContactPanel.ResumeLayout(False)
        Me.ContactPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label08 As System.Windows.Forms.Label
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView01 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel09 As System.Windows.Forms.Panel
    Friend WithEvents Button04 As System.Windows.Forms.Button
    Friend WithEvents Button05 As System.Windows.Forms.Button
    Friend WithEvents Panel07 As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox01 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel05 As System.Windows.Forms.Panel
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TertiaryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton01 As System.Windows.Forms.RadioButton
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Panel06 As System.Windows.Forms.Panel
    Friend WithEvents TextBox02 As System.Windows.Forms.TextBox
    Friend WithEvents Button06 As System.Windows.Forms.Button
    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend WithEvents Label03 As System.Windows.Forms.Label
    Friend WithEvents RadioButton02 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton03 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton04 As System.Windows.Forms.RadioButton
    Friend WithEvents Label04 As System.Windows.Forms.Label
    Friend WithEvents FirstPanel As System.Windows.Forms.Panel
    Friend WithEvents FlagCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondaryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel08 As System.Windows.Forms.Panel
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchLabel As System.Windows.Forms.Label
    Friend WithEvents Button02 As System.Windows.Forms.Button
    Friend WithEvents Button03 As System.Windows.Forms.Button
    Friend WithEvents Label05 As System.Windows.Forms.Label
    Friend WithEvents Label06 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents FiscalCatalogControl As DrataLor.ocxCatalogoFiscal
    Friend WithEvents FiscalLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentMethodControl As DrataLor.ocxFormaPago
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents CurrencyLabel As System.Windows.Forms.Label
    Friend WithEvents CurrencyControl As DrataLor.ocxMostrarMoneda
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents MoneyDisplay01 As DrataLor.ocxMostrarMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CheckBox03 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CheckBox02 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox04 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend WithEvents CurrencyPanel As System.Windows.Forms.Panel
    Friend WithEvents ContactControl As DrataLor.ocxPersonal
    Friend WithEvents ContactLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerPanel As System.Windows.Forms.Panel
    Friend WithEvents PersonControl As DrataLor.ocxPersonal
    Friend WithEvents PersonLabel As System.Windows.Forms.Label
    Friend WithEvents ContactPanel As System.Windows.Forms.Panel
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents Button01 As System.Windows.Forms.Button
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend WithEvents TextBox03 As System.Windows.Forms.TextBox
    Friend WithEvents Label09 As System.Windows.Forms.Label

End Class
