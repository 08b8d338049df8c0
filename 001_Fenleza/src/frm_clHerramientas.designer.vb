Partial Class frm_clHerramientas
    Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tsBarra = New System.Windows.Forms.ToolStrip()
        Me.pnImportaciones = New System.Windows.Forms.Panel()
        Me.pnEstadoMigracion = New System.Windows.Forms.Panel()
        Me.FirstPanel = New System.Windows.Forms.Panel()
        Me.SecondTextBox = New System.Windows.Forms.TextBox()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.pnEstadoBDPrincipal = New System.Windows.Forms.Panel()
        Me.ResultListView = New System.Windows.Forms.ListView()
        Me.ColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.PrimaryHourSelector = New DrataLor.ocxSeleccionarHora()
        Me.SecondaryHourSelector = New DrataLor.ocxSeleccionarHora()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.dtpFechaImportacion = New System.Windows.Forms.DateTimePicker()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.pnFechasImp = New System.Windows.Forms.Panel()
        Me.cbNoImportarEliminados = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnHerramientasSIP = New System.Windows.Forms.Panel()
        Me.btnBDOrigen = New System.Windows.Forms.Button()
        Me.SixthPanel = New System.Windows.Forms.Panel()
        Me.SeventhDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.NinthRadioButton = New System.Windows.Forms.RadioButton()
        Me.TenthRadioButton = New System.Windows.Forms.RadioButton()
        Me.TwelfthLabel = New System.Windows.Forms.Label()
        Me.SeventhRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThirdRadioButton = New System.Windows.Forms.RadioButton()
        Me.lblBDOrigen = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.btnQuitarArchivo = New System.Windows.Forms.Button()
        Me.ThirdDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.FourthDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.TenthLabel = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.btnBDSiguienteEnvio = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.btnEliminarBD = New System.Windows.Forms.Button()
        Me.pnEliminarBD = New System.Windows.Forms.Button()
        Me.btnExportarCodigosPostales = New System.Windows.Forms.Button()
        Me.lvArchivosImportar = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.FourthRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThirdPanel = New System.Windows.Forms.Panel()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.lblTablasBorradas = New System.Windows.Forms.Label()
        Me.pnCapturas = New System.Windows.Forms.Panel()
        Me.gbArchivosCodigos = New System.Windows.Forms.Panel()
        Me.EighthRadioButton = New System.Windows.Forms.RadioButton()
        Me.FifthDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.SixthDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.SecondDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.EleventhLabel = New System.Windows.Forms.Label()
        Me.NinthLabel = New System.Windows.Forms.Label()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.btnCapturaDestino = New System.Windows.Forms.Button()
        Me.FifthRadioButton = New System.Windows.Forms.RadioButton()
        Me.chbConteoTotal = New System.Windows.Forms.Label()
        Me.btnCapturaExportar = New System.Windows.Forms.Button()
        Me.lblCapturaExportar = New System.Windows.Forms.Label()
        Me.lblCapturaDestino = New System.Windows.Forms.Label()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.SixthRadioButton = New System.Windows.Forms.RadioButton()
        Me.lblArchivosImportar = New System.Windows.Forms.Label()
        Me.pnDepuraciones = New System.Windows.Forms.Panel()
        Me.pnDatosDepuracion = New System.Windows.Forms.Panel()
        Me.ThirteenthLabel = New System.Windows.Forms.Label()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.lvBasesDepurar = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnInactivarAuditoria = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.lblConsultaSIP = New System.Windows.Forms.Label()
        Me.SecondPanel = New System.Windows.Forms.Panel()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.FourthPanel = New System.Windows.Forms.Panel()
        Me.pnDepuracionInicial = New System.Windows.Forms.Panel()
        Me.ItemListBox = New System.Windows.Forms.ListBox()
        Me.EighthLabel = New System.Windows.Forms.Label()
        Me.SeventhPanel = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.PrimaryGrid = New System.Windows.Forms.DataGridView()
        Me.DetailGrid = New System.Windows.Forms.DataGridView()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.CaptureControl = New objCaptura.Captura()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.ShowSummaryCheck = New System.Windows.Forms.CheckBox()
        Me.ShowDetailsCheck = New System.Windows.Forms.CheckBox()
        Me.EnabledCheck = New System.Windows.Forms.CheckBox()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.OptionsCheckBox = New System.Windows.Forms.CheckBox()
        Me.RadioNone = New System.Windows.Forms.RadioButton()
        Me.RadioDaily = New System.Windows.Forms.RadioButton()
        Me.RadioWeekly = New System.Windows.Forms.RadioButton()
        Me.RadioMonthly = New System.Windows.Forms.RadioButton()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.pnImportaciones.SuspendLayout()
        Me.pnEstadoMigracion.SuspendLayout()
        Me.FirstPanel.SuspendLayout()
        Me.pnEstadoBDPrincipal.SuspendLayout()
        Me.pnFechasImp.SuspendLayout()
        Me.pnHerramientasSIP.SuspendLayout()
        Me.SixthPanel.SuspendLayout()
        Me.ThirdPanel.SuspendLayout()
        Me.pnCapturas.SuspendLayout()
        Me.gbArchivosCodigos.SuspendLayout()
        Me.pnDepuraciones.SuspendLayout()
        Me.pnDatosDepuracion.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FourthPanel.SuspendLayout()
        Me.pnDepuracionInicial.SuspendLayout()
        Me.SeventhPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        CType(Me.PrimaryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsBarra
        '
        Me.tsBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsBarra.Location = New System.Drawing.Point(0, 13)
        Me.tsBarra.Name = "tsBarra"
        Me.tsBarra.ShowItemToolTips = False
        Me.tsBarra.Size = New System.Drawing.Size(984, 25)
        Me.tsBarra.TabIndex = 9
        '
        'pnImportaciones
        '
        Me.pnImportaciones.AutoScroll = True
        Me.pnImportaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnImportaciones.Controls.Add(Me.pnEstadoMigracion)
        Me.pnImportaciones.Controls.Add(Me.pnHerramientasSIP)
        Me.pnImportaciones.Controls.Add(Me.ThirdPanel)
        Me.pnImportaciones.Controls.Add(Me.lblTablasBorradas)
        Me.pnImportaciones.Location = New System.Drawing.Point(777, 87)
        Me.pnImportaciones.Name = StringDecoder.GetString(-943684102)
        Me.pnImportaciones.Size = New System.Drawing.Size(203, 178)
        Me.pnImportaciones.TabIndex = 10
        '
        'pnEstadoMigracion
        '
        Me.pnEstadoMigracion.AutoSize = True
        Me.pnEstadoMigracion.Controls.Add(Me.FirstPanel)
        Me.pnEstadoMigracion.Controls.Add(Me.pnEstadoBDPrincipal)
        Me.pnEstadoMigracion.Controls.Add(Me.pnFechasImp)
        Me.pnEstadoMigracion.Controls.Add(Me.Label26)
        Me.pnEstadoMigracion.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnEstadoMigracion.Location = New System.Drawing.Point(0, 407)
        Me.pnEstadoMigracion.Name = "pnEstadoMigracion"
        Me.pnEstadoMigracion.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.pnEstadoMigracion.Size = New System.Drawing.Size(184, 341)
        Me.pnEstadoMigracion.TabIndex = 1
        '
        'FirstPanel
        '
        Me.FirstPanel.AutoSize = True
        Me.FirstPanel.Controls.Add(Me.SecondTextBox)
        Me.FirstPanel.Controls.Add(Me.FourthLabel)
        Me.FirstPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FirstPanel.Location = New System.Drawing.Point(0, 233)
        Me.FirstPanel.Name = "pnBDVacia"
        Me.FirstPanel.Size = New System.Drawing.Size(184, 108)
        Me.FirstPanel.TabIndex = 4
        '
        'SecondTextBox
        '
        Me.SecondTextBox.AcceptsReturn = True
        Me.SecondTextBox.Location = New System.Drawing.Point(169, 4)
        Me.SecondTextBox.MaxLength = 255
        Me.SecondTextBox.Multiline = True
        Me.SecondTextBox.Name = "gbMsg"
        Me.SecondTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SecondTextBox.Size = New System.Drawing.Size(400, 101)
        Me.SecondTextBox.TabIndex = 0
        Me.SecondTextBox.Tag = ""
        '
        'FourthLabel
        '
        Me.FourthLabel.Location = New System.Drawing.Point(3, 7)
        Me.FourthLabel.Name = "Label45"
        Me.FourthLabel.Size = New System.Drawing.Size(160, 15)
        Me.FourthLabel.TabIndex = 12
        Me.FourthLabel.Text = "Tipo de error"
        Me.FourthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnEstadoBDPrincipal
        '
        Me.pnEstadoBDPrincipal.AutoSize = True
        Me.pnEstadoBDPrincipal.Controls.Add(Me.ResultListView)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.InputTextBox)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.PrimaryHourSelector)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.SecondaryHourSelector)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.Label31)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.Label32)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.dtpFechaImportacion)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.FirstLabel)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.ThirdLabel)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.SecondLabel)
        Me.pnEstadoBDPrincipal.Controls.Add(Me.Label36)
        Me.pnEstadoBDPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnEstadoBDPrincipal.Location = New System.Drawing.Point(0, 51)
        Me.pnEstadoBDPrincipal.Name = "pnEstadoBDPrincipal"
        Me.pnEstadoBDPrincipal.Size = New System.Drawing.Size(184, 182)
        Me.pnEstadoBDPrincipal.TabIndex = 3
        '
        'ResultListView
        '
        Me.ResultListView.CheckBoxes = True
        Me.ResultListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader})
        Me.ResultListView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultListView.FullRowSelect = True
        Me.ResultListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ResultListView.HideSelection = False
        Me.ResultListView.Location = New System.Drawing.Point(169, 83)
        Me.ResultListView.MultiSelect = False
        Me.ResultListView.Name = "cbIncluirIndices"
        Me.ResultListView.Size = New System.Drawing.Size(203, 96)
        Me.ResultListView.TabIndex = 4
        Me.ResultListView.UseCompatibleStateImageBehavior = False
        Me.ResultListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader
        '
        Me.ColumnHeader.Width = 150
        '
        'InputTextBox
        '
        Me.InputTextBox.Location = New System.Drawing.Point(169, 56)
        Me.InputTextBox.Name = "cbIncluirContenidos"
        Me.InputTextBox.Size = New System.Drawing.Size(45, 20)
        Me.InputTextBox.TabIndex = 3
        '
        'PrimaryHourSelector
        '
        Me.PrimaryHourSelector.BackColor = System.Drawing.Color.Transparent
        Me.PrimaryHourSelector.Hora = New Date(CType(0, Long))
        Me.PrimaryHourSelector.HoraMaxima = New Date(CType(0, Long))
        Me.PrimaryHourSelector.HoraMinima = New Date(CType(0, Long))
        Me.PrimaryHourSelector.Location = New System.Drawing.Point(317, 28)
        Me.PrimaryHourSelector.Name = "cbTextosLargos"
        Me.PrimaryHourSelector.Size = New System.Drawing.Size(124, 25)
        Me.PrimaryHourSelector.TabIndex = 2
        '
        'SecondaryHourSelector
        '
        Me.SecondaryHourSelector.BackColor = System.Drawing.Color.Transparent
        Me.SecondaryHourSelector.Hora = New Date(CType(0, Long))
        Me.SecondaryHourSelector.HoraMaxima = New Date(CType(0, Long))
        Me.SecondaryHourSelector.HoraMinima = New Date(CType(0, Long))
        Me.SecondaryHourSelector.Location = New System.Drawing.Point(169, 28)
        Me.SecondaryHourSelector.Name = "dtpHoraMinima"
        Me.SecondaryHourSelector.Size = New System.Drawing.Size(124, 25)
        Me.SecondaryHourSelector.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(3, 9)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(160, 15)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "Hora de importación"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(3, 33)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(160, 15)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Fecha de importación"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpFechaImportacion
        '
        Me.dtpFechaImportacion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaImportacion.Location = New System.Drawing.Point(169, 3)
        Me.dtpFechaImportacion.Name = "dtpFechaImportacion"
        Me.dtpFechaImportacion.Size = New System.Drawing.Size(97, 20)
        Me.dtpFechaImportacion.TabIndex = 0
        Me.dtpFechaImportacion.Tag = ""
        '
        'FirstLabel
        '
        Me.FirstLabel.Location = New System.Drawing.Point(220, 59)
        Me.FirstLabel.Name = "Label33"
        Me.FirstLabel.Size = New System.Drawing.Size(160, 15)
        Me.FirstLabel.TabIndex = 1
        Me.FirstLabel.Text = "Carácter separador"
        Me.FirstLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ThirdLabel
        '
        Me.ThirdLabel.Location = New System.Drawing.Point(3, 84)
        Me.ThirdLabel.Name = "Label34"
        Me.ThirdLabel.Size = New System.Drawing.Size(160, 15)
        Me.ThirdLabel.TabIndex = 1
        Me.ThirdLabel.Text = "Importar Índices de:"
        Me.ThirdLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondLabel
        '
        Me.SecondLabel.Location = New System.Drawing.Point(3, 59)
        Me.SecondLabel.Name = "Label35"
        Me.SecondLabel.Size = New System.Drawing.Size(160, 15)
        Me.SecondLabel.TabIndex = 1
        Me.SecondLabel.Text = "Incluir contenidos con id <"
        Me.SecondLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(299, 36)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(12, 13)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "_"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnFechasImp
        '
        Me.pnFechasImp.AutoSize = True
        Me.pnFechasImp.Controls.Add(Me.cbNoImportarEliminados)
        Me.pnFechasImp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFechasImp.Location = New System.Drawing.Point(0, 26)
        Me.pnFechasImp.Name = "pnFechasImp"
        Me.pnFechasImp.Size = New System.Drawing.Size(184, 25)
        Me.pnFechasImp.TabIndex = 2
        '
        'cbNoImportarEliminados
        '
        Me.cbNoImportarEliminados.AutoSize = True
        Me.cbNoImportarEliminados.Location = New System.Drawing.Point(169, 5)
        Me.cbNoImportarEliminados.Name = "cbNoImportarEliminados"
        Me.cbNoImportarEliminados.Size = New System.Drawing.Size(195, 17)
        Me.cbNoImportarEliminados.TabIndex = 8
        Me.cbNoImportarEliminados.Text = "No importar NOFIs eliminados"
        Me.cbNoImportarEliminados.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(0, 5)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(184, 21)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "Estado de la migración"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnHerramientasSIP
        '
        Me.pnHerramientasSIP.AutoSize = True
        Me.pnHerramientasSIP.Controls.Add(Me.btnBDOrigen)
        Me.pnHerramientasSIP.Controls.Add(Me.SixthPanel)
        Me.pnHerramientasSIP.Controls.Add(Me.SeventhRadioButton)
        Me.pnHerramientasSIP.Controls.Add(Me.ThirdRadioButton)
        Me.pnHerramientasSIP.Controls.Add(Me.lblBDOrigen)
        Me.pnHerramientasSIP.Controls.Add(Me.Label42)
        Me.pnHerramientasSIP.Controls.Add(Me.btnQuitarArchivo)
        Me.pnHerramientasSIP.Controls.Add(Me.ThirdDatePicker)
        Me.pnHerramientasSIP.Controls.Add(Me.FourthDatePicker)
        Me.pnHerramientasSIP.Controls.Add(Me.EndDatePicker)
        Me.pnHerramientasSIP.Controls.Add(Me.TenthLabel)
        Me.pnHerramientasSIP.Controls.Add(Me.Label40)
        Me.pnHerramientasSIP.Controls.Add(Me.SixthLabel)
        Me.pnHerramientasSIP.Controls.Add(Me.Label43)
        Me.pnHerramientasSIP.Controls.Add(Me.btnBDSiguienteEnvio)
        Me.pnHerramientasSIP.Controls.Add(Me.Label46)
        Me.pnHerramientasSIP.Controls.Add(Me.btnEliminarBD)
        Me.pnHerramientasSIP.Controls.Add(Me.pnEliminarBD)
        Me.pnHerramientasSIP.Controls.Add(Me.btnExportarCodigosPostales)
        Me.pnHerramientasSIP.Controls.Add(Me.lvArchivosImportar)
        Me.pnHerramientasSIP.Controls.Add(Me.FourthRadioButton)
        Me.pnHerramientasSIP.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnHerramientasSIP.Location = New System.Drawing.Point(0, 67)
        Me.pnHerramientasSIP.Name = "pnHerramientasSIP"
        Me.pnHerramientasSIP.Size = New System.Drawing.Size(184, 340)
        Me.pnHerramientasSIP.TabIndex = 9
        '
        'btnBDOrigen
        '
        Me.btnBDOrigen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnBDOrigen.Location = New System.Drawing.Point(169, 4)
        Me.btnBDOrigen.Name = "btnBDOrigen"
        Me.btnBDOrigen.Size = New System.Drawing.Size(318, 22)
        Me.btnBDOrigen.TabIndex = 0
        Me.btnBDOrigen.UseVisualStyleBackColor = False
        '
        'SixthPanel
        '
        Me.SixthPanel.Controls.Add(Me.SeventhDatePicker)
        Me.SixthPanel.Controls.Add(Me.NinthRadioButton)
        Me.SixthPanel.Controls.Add(Me.TenthRadioButton)
        Me.SixthPanel.Controls.Add(Me.TwelfthLabel)
        Me.SixthPanel.Location = New System.Drawing.Point(169, 259)
        Me.SixthPanel.Name = "pnProximoEnvio"
        Me.SixthPanel.Size = New System.Drawing.Size(339, 49)
        Me.SixthPanel.TabIndex = 10
        '
        'SeventhDatePicker
        '
        Me.SeventhDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.SeventhDatePicker.Location = New System.Drawing.Point(189, 23)
        Me.SeventhDatePicker.Name = "dtpProximoEnvio"
        Me.SeventhDatePicker.Size = New System.Drawing.Size(97, 20)
        Me.SeventhDatePicker.TabIndex = 2
        Me.SeventhDatePicker.Tag = ""
        '
        'NinthRadioButton
        '
        Me.NinthRadioButton.AutoSize = True
        Me.NinthRadioButton.Checked = True
        Me.NinthRadioButton.Location = New System.Drawing.Point(0, 0)
        Me.NinthRadioButton.Name = "rbEnvioInmediato"
        Me.NinthRadioButton.Size = New System.Drawing.Size(82, 17)
        Me.NinthRadioButton.TabIndex = 0
        Me.NinthRadioButton.TabStop = True
        Me.NinthRadioButton.Text = "Inmediato"
        Me.NinthRadioButton.UseVisualStyleBackColor = True
        '
        'TenthRadioButton
        '
        Me.TenthRadioButton.AutoSize = True
        Me.TenthRadioButton.Location = New System.Drawing.Point(0, 23)
        Me.TenthRadioButton.Name = "rbEnvioFecha"
        Me.TenthRadioButton.Size = New System.Drawing.Size(69, 17)
        Me.TenthRadioButton.TabIndex = 1
        Me.TenthRadioButton.Text = "Fecha"
        Me.TenthRadioButton.UseVisualStyleBackColor = True
        '
        'TwelfthLabel
        '
        Me.TwelfthLabel.AutoSize = True
        Me.TwelfthLabel.Location = New System.Drawing.Point(103, 25)
        Me.TwelfthLabel.Name = "lblFechaEnvio"
        Me.TwelfthLabel.Size = New System.Drawing.Size(80, 13)
        Me.TwelfthLabel.TabIndex = 1
        Me.TwelfthLabel.Text = "Fecha de envío"
        Me.TwelfthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SeventhRadioButton
        '
        Me.SeventhRadioButton.AutoSize = True
        Me.SeventhRadioButton.Location = New System.Drawing.Point(169, 180)
        Me.SeventhRadioButton.Name = "rbRangoFechas"
        Me.SeventhRadioButton.Size = New System.Drawing.Size(173, 17)
        Me.SeventhRadioButton.TabIndex = 5
        Me.SeventhRadioButton.Text = "Importar fechas desde"
        Me.SeventhRadioButton.UseVisualStyleBackColor = True
        '
        'ThirdRadioButton
        '
        Me.ThirdRadioButton.AutoSize = True
        Me.ThirdRadioButton.Location = New System.Drawing.Point(169, 157)
        Me.ThirdRadioButton.Name = "rbDesdeFecha"
        Me.ThirdRadioButton.Size = New System.Drawing.Size(179, 17)
        Me.ThirdRadioButton.TabIndex = 3
        Me.ThirdRadioButton.Text = "Incluir nombre del libro § archivo"
        Me.ThirdRadioButton.UseVisualStyleBackColor = True
        '
        'lblBDOrigen
        '
        Me.lblBDOrigen.Location = New System.Drawing.Point(3, 9)
        Me.lblBDOrigen.Name = "lblBDOrigen"
        Me.lblBDOrigen.Size = New System.Drawing.Size(160, 15)
        Me.lblBDOrigen.TabIndex = 1
        Me.lblBDOrigen.Text = "Base de datos origen"
        Me.lblBDOrigen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(0, 320)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(160, 15)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "Mantenimiento"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnQuitarArchivo
        '
        Me.btnQuitarArchivo.BackColor = System.Drawing.SystemColors.Control
        Me.btnQuitarArchivo.Location = New System.Drawing.Point(514, 54)
        Me.btnQuitarArchivo.Name = "btnQuitarArchivo"
        Me.btnQuitarArchivo.Size = New System.Drawing.Size(27, 23)
        Me.btnQuitarArchivo.TabIndex = 3
        Me.btnQuitarArchivo.UseVisualStyleBackColor = False
        '
        'ThirdDatePicker
        '
        Me.ThirdDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.ThirdDatePicker.Location = New System.Drawing.Point(509, 179)
        Me.ThirdDatePicker.Name = "cbIncluirCodigos"
        Me.ThirdDatePicker.Size = New System.Drawing.Size(97, 20)
        Me.ThirdDatePicker.TabIndex = 7
        Me.ThirdDatePicker.Tag = ""
        '
        'FourthDatePicker
        '
        Me.FourthDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.FourthDatePicker.Location = New System.Drawing.Point(367, 179)
        Me.FourthDatePicker.Name = "dtpHorasAgregadas"
        Me.FourthDatePicker.Size = New System.Drawing.Size(97, 20)
        Me.FourthDatePicker.TabIndex = 6
        Me.FourthDatePicker.Tag = ""
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDatePicker.Location = New System.Drawing.Point(367, 157)
        Me.EndDatePicker.Name = "dtpPosición"
        Me.EndDatePicker.Size = New System.Drawing.Size(97, 20)
        Me.EndDatePicker.TabIndex = 4
        Me.EndDatePicker.Tag = ""
        '
        'TenthLabel
        '
        Me.TenthLabel.AutoSize = True
        Me.TenthLabel.Location = New System.Drawing.Point(470, 182)
        Me.TenthLabel.Name = "Label39"
        Me.TenthLabel.Size = New System.Drawing.Size(33, 13)
        Me.TenthLabel.TabIndex = 1
        Me.TenthLabel.Text = "hasta"
        Me.TenthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(3, 236)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(160, 15)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "Rango de fechas a importar"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SixthLabel
        '
        Me.SixthLabel.Location = New System.Drawing.Point(470, 159)
        Me.SixthLabel.Name = "Label41"
        Me.SixthLabel.Size = New System.Drawing.Size(160, 15)
        Me.SixthLabel.TabIndex = 1
        Me.SixthLabel.Text = "Sumar horas de verano"
        Me.SixthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(3, 208)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(160, 15)
        Me.Label43.TabIndex = 1
        Me.Label43.Text = "Calcular proximo envió a:"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBDSiguienteEnvio
        '
        Me.btnBDSiguienteEnvio.BackColor = System.Drawing.SystemColors.Control
        Me.btnBDSiguienteEnvio.Location = New System.Drawing.Point(514, 32)
        Me.btnBDSiguienteEnvio.Name = "btnBDSiguienteEnvio"
        Me.btnBDSiguienteEnvio.Size = New System.Drawing.Size(27, 23)
        Me.btnBDSiguienteEnvio.TabIndex = 2
        Me.btnBDSiguienteEnvio.UseVisualStyleBackColor = False
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(3, 36)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(160, 15)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "Texto adicional al borrar al"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnEliminarBD
        '
        Me.btnEliminarBD.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnEliminarBD.Location = New System.Drawing.Point(169, 315)
        Me.btnEliminarBD.Name = "btnEliminarBD"
        Me.btnEliminarBD.Size = New System.Drawing.Size(253, 22)
        Me.btnEliminarBD.TabIndex = 11
        Me.btnEliminarBD.Text = "Eliminar migración"
        Me.btnEliminarBD.UseVisualStyleBackColor = False
        '
        'pnEliminarBD
        '
        Me.pnEliminarBD.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnEliminarBD.Location = New System.Drawing.Point(169, 231)
        Me.pnEliminarBD.Name = "pnEliminarBD"
        Me.pnEliminarBD.Size = New System.Drawing.Size(318, 22)
        Me.pnEliminarBD.TabIndex = 6
        Me.pnEliminarBD.UseVisualStyleBackColor = False
        '
        'btnExportarCodigosPostales
        '
        Me.btnExportarCodigosPostales.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnExportarCodigosPostales.Location = New System.Drawing.Point(169, 203)
        Me.btnExportarCodigosPostales.Name = "btnExportarCodigosPostales"
        Me.btnExportarCodigosPostales.Size = New System.Drawing.Size(318, 22)
        Me.btnExportarCodigosPostales.TabIndex = 8
        Me.btnExportarCodigosPostales.UseVisualStyleBackColor = False
        '
        'lvArchivosImportar
        '
        Me.lvArchivosImportar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.lvArchivosImportar.FullRowSelect = True
        Me.lvArchivosImportar.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvArchivosImportar.HideSelection = False
        Me.lvArchivosImportar.Location = New System.Drawing.Point(169, 32)
        Me.lvArchivosImportar.MultiSelect = False
        Me.lvArchivosImportar.Name = "lvArchivosImportar"
        Me.lvArchivosImportar.Size = New System.Drawing.Size(339, 96)
        Me.lvArchivosImportar.TabIndex = 1
        Me.lvArchivosImportar.UseCompatibleStateImageBehavior = False
        Me.lvArchivosImportar.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Width = 300
        '
        'FourthRadioButton
        '
        Me.FourthRadioButton.AutoSize = True
        Me.FourthRadioButton.Checked = True
        Me.FourthRadioButton.Location = New System.Drawing.Point(169, 134)
        Me.FourthRadioButton.Name = "btnImportarCombinar"
        Me.FourthRadioButton.Size = New System.Drawing.Size(126, 17)
        Me.FourthRadioButton.TabIndex = 2
        Me.FourthRadioButton.TabStop = True
        Me.FourthRadioButton.Text = "Combinar contenidos"
        Me.FourthRadioButton.UseVisualStyleBackColor = True
        '
        'ThirdPanel
        '
        Me.ThirdPanel.AutoSize = True
        Me.ThirdPanel.Controls.Add(Me.SeventhLabel)
        Me.ThirdPanel.Controls.Add(Me.FirstRadioButton)
        Me.ThirdPanel.Controls.Add(Me.SecondRadioButton)
        Me.ThirdPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThirdPanel.Location = New System.Drawing.Point(0, 18)
        Me.ThirdPanel.Name = "pnDatosGeborrar"
        Me.ThirdPanel.Size = New System.Drawing.Size(184, 49)
        Me.ThirdPanel.TabIndex = 0
        '
        'SeventhLabel
        '
        Me.SeventhLabel.Location = New System.Drawing.Point(3, 8)
        Me.SeventhLabel.Name = "Label47"
        Me.SeventhLabel.Size = New System.Drawing.Size(160, 15)
        Me.SeventhLabel.TabIndex = 1
        Me.SeventhLabel.Text = "Incluir al NOFI en la BD de Borrables"
        Me.SeventhLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.Location = New System.Drawing.Point(169, 29)
        Me.FirstRadioButton.Name = "cbInclusionManual"
        Me.FirstRadioButton.Size = New System.Drawing.Size(239, 17)
        Me.FirstRadioButton.TabIndex = 0
        Me.FirstRadioButton.Text = "Preguntar al usuario si debe incluir al nofi o no"
        Me.FirstRadioButton.UseVisualStyleBackColor = True
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.Checked = True
        Me.SecondRadioButton.Location = New System.Drawing.Point(169, 6)
        Me.SecondRadioButton.Name = "cbInclusionAutomatica"
        Me.SecondRadioButton.Size = New System.Drawing.Size(110, 17)
        Me.SecondRadioButton.TabIndex = 0
        Me.SecondRadioButton.TabStop = True
        Me.SecondRadioButton.Text = "Inclusión automática"
        Me.SecondRadioButton.UseVisualStyleBackColor = True
        '
        'lblTablasBorradas
        '
        Me.lblTablasBorradas.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTablasBorradas.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTablasBorradas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTablasBorradas.Location = New System.Drawing.Point(0, 0)
        Me.lblTablasBorradas.Name = "lblTablasBorradas"
        Me.lblTablasBorradas.Size = New System.Drawing.Size(184, 18)
        Me.lblTablasBorradas.TabIndex = 1
        Me.lblTablasBorradas.Text = "Bases de datos a borrar"
        Me.lblTablasBorradas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnCapturas
        '
        Me.pnCapturas.AutoScroll = True
        Me.pnCapturas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnCapturas.Controls.Add(Me.gbArchivosCodigos)
        Me.pnCapturas.Location = New System.Drawing.Point(237, 466)
        Me.pnCapturas.Name = StringDecoder.GetString(-943684837)
        Me.pnCapturas.Size = New System.Drawing.Size(217, 45)
        Me.pnCapturas.TabIndex = 11
        '
        'gbArchivosCodigos
        '
        Me.gbArchivosCodigos.AutoSize = True
        Me.gbArchivosCodigos.Controls.Add(Me.EighthRadioButton)
        Me.gbArchivosCodigos.Controls.Add(Me.FifthDatePicker)
        Me.gbArchivosCodigos.Controls.Add(Me.SixthDatePicker)
        Me.gbArchivosCodigos.Controls.Add(Me.SecondDatePicker)
        Me.gbArchivosCodigos.Controls.Add(Me.EleventhLabel)
        Me.gbArchivosCodigos.Controls.Add(Me.NinthLabel)
        Me.gbArchivosCodigos.Controls.Add(Me.FirstButton)
        Me.gbArchivosCodigos.Controls.Add(Me.btnCapturaDestino)
        Me.gbArchivosCodigos.Controls.Add(Me.FifthRadioButton)
        Me.gbArchivosCodigos.Controls.Add(Me.chbConteoTotal)
        Me.gbArchivosCodigos.Controls.Add(Me.btnCapturaExportar)
        Me.gbArchivosCodigos.Controls.Add(Me.lblCapturaExportar)
        Me.gbArchivosCodigos.Controls.Add(Me.lblCapturaDestino)
        Me.gbArchivosCodigos.Controls.Add(Me.StartDatePicker)
        Me.gbArchivosCodigos.Controls.Add(Me.FifthLabel)
        Me.gbArchivosCodigos.Controls.Add(Me.SixthRadioButton)
        Me.gbArchivosCodigos.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbArchivosCodigos.Location = New System.Drawing.Point(0, 0)
        Me.gbArchivosCodigos.Name = "gbArchivosCodigos"
        Me.gbArchivosCodigos.Size = New System.Drawing.Size(198, 156)
        Me.gbArchivosCodigos.TabIndex = 0
        '
        'EighthRadioButton
        '
        Me.EighthRadioButton.AutoSize = True
        Me.EighthRadioButton.Location = New System.Drawing.Point(169, 52)
        Me.EighthRadioButton.Name = "rbCapturaRango"
        Me.EighthRadioButton.Size = New System.Drawing.Size(173, 17)
        Me.EighthRadioButton.TabIndex = 3
        Me.EighthRadioButton.Text = "Importar fechas desde"
        Me.EighthRadioButton.UseVisualStyleBackColor = True
        '
        'FifthDatePicker
        '
        Me.FifthDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.FifthDatePicker.Location = New System.Drawing.Point(511, 52)
        Me.FifthDatePicker.Name = "dtpCapturaHasta"
        Me.FifthDatePicker.Size = New System.Drawing.Size(97, 20)
        Me.FifthDatePicker.TabIndex = 5
        Me.FifthDatePicker.Tag = ""
        '
        'SixthDatePicker
        '
        Me.SixthDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.SixthDatePicker.Location = New System.Drawing.Point(369, 52)
        Me.SixthDatePicker.Name = "dtpCapturaDesde"
        Me.SixthDatePicker.Size = New System.Drawing.Size(97, 20)
        Me.SixthDatePicker.TabIndex = 4
        Me.SixthDatePicker.Tag = ""
        '
        'SecondDatePicker
        '
        Me.SecondDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.SecondDatePicker.Location = New System.Drawing.Point(369, 5)
        Me.SecondDatePicker.Name = "SecondDatePicker"
        Me.SecondDatePicker.Size = New System.Drawing.Size(97, 20)
        '
        'EleventhLabel
        '
        Me.EleventhLabel.AutoSize = True
        Me.EleventhLabel.Location = New System.Drawing.Point(472, 55)
        Me.EleventhLabel.Name = "lblCapturaHasta"
        Me.EleventhLabel.Size = New System.Drawing.Size(33, 13)
        Me.EleventhLabel.TabIndex = 8
        Me.EleventhLabel.Text = "hasta"
        Me.EleventhLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NinthLabel
        '
        Me.NinthLabel.Location = New System.Drawing.Point(3, 10)
        Me.NinthLabel.Name = "Label1"
        Me.NinthLabel.Size = New System.Drawing.Size(160, 15)
        Me.NinthLabel.TabIndex = 1
        Me.NinthLabel.Text = "Capturar"
        Me.NinthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstButton
        '
        Me.FirstButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FirstButton.Location = New System.Drawing.Point(169, 75)
        Me.FirstButton.Name = "txtCaptura"
        Me.FirstButton.Size = New System.Drawing.Size(318, 22)
        Me.FirstButton.TabIndex = 6
        Me.FirstButton.UseVisualStyleBackColor = False
        '
        'btnCapturaDestino
        '
        Me.btnCapturaDestino.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCapturaDestino.Location = New System.Drawing.Point(169, 103)
        Me.btnCapturaDestino.Name = "btnCapturaDestino"
        Me.btnCapturaDestino.Size = New System.Drawing.Size(318, 22)
        Me.btnCapturaDestino.TabIndex = 7
        Me.btnCapturaDestino.UseVisualStyleBackColor = False
        '
        'FifthRadioButton
        '
        Me.FifthRadioButton.AutoSize = True
        Me.FifthRadioButton.Location = New System.Drawing.Point(169, 29)
        Me.FifthRadioButton.Name = "chbNombreArchivo"
        Me.FifthRadioButton.Size = New System.Drawing.Size(179, 17)
        Me.FifthRadioButton.TabIndex = 1
        Me.FifthRadioButton.Text = "Incluir nombre del libro § archivo"
        Me.FifthRadioButton.UseVisualStyleBackColor = True
        '
        'chbConteoTotal
        '
        Me.chbConteoTotal.Location = New System.Drawing.Point(3, 80)
        Me.chbConteoTotal.Name = "chbConteoTotal"
        Me.chbConteoTotal.Size = New System.Drawing.Size(160, 15)
        Me.chbConteoTotal.TabIndex = 1
        Me.chbConteoTotal.Text = "Incluir conteo total"
        Me.chbConteoTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnCapturaExportar
        '
        Me.btnCapturaExportar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCapturaExportar.Location = New System.Drawing.Point(169, 131)
        Me.btnCapturaExportar.Name = "btnCapturaExportar"
        Me.btnCapturaExportar.Size = New System.Drawing.Size(318, 22)
        Me.btnCapturaExportar.TabIndex = 8
        Me.btnCapturaExportar.UseVisualStyleBackColor = False
        '
        'lblCapturaExportar
        '
        Me.lblCapturaExportar.Location = New System.Drawing.Point(3, 136)
        Me.lblCapturaExportar.Name = "lblCapturaExportar"
        Me.lblCapturaExportar.Size = New System.Drawing.Size(160, 15)
        Me.lblCapturaExportar.TabIndex = 1
        Me.lblCapturaExportar.Text = "Exportar capturas a"
        Me.lblCapturaExportar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCapturaDestino
        '
        Me.lblCapturaDestino.Location = New System.Drawing.Point(3, 108)
        Me.lblCapturaDestino.Name = "lblCapturaDestino"
        Me.lblCapturaDestino.Size = New System.Drawing.Size(160, 15)
        Me.lblCapturaDestino.TabIndex = 1
        Me.lblCapturaDestino.Text = "Calcular proximo envió a:"
        Me.lblCapturaDestino.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDatePicker.Location = New System.Drawing.Point(369, 28)
        Me.StartDatePicker.Name = "dtpCapturaFecha"
        Me.StartDatePicker.Size = New System.Drawing.Size(97, 20)
        Me.StartDatePicker.TabIndex = 2
        Me.StartDatePicker.Tag = ""
        '
        'FifthLabel
        '
        Me.FifthLabel.Location = New System.Drawing.Point(472, 31)
        Me.FifthLabel.Name = "lblCapturaHorasVerano"
        Me.FifthLabel.Size = New System.Drawing.Size(160, 15)
        Me.FifthLabel.TabIndex = 1
        Me.FifthLabel.Text = "Sumar horas de verano"
        Me.FifthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SixthRadioButton
        '
        Me.SixthRadioButton.AutoSize = True
        Me.SixthRadioButton.Checked = True
        Me.SixthRadioButton.Location = New System.Drawing.Point(169, 6)
        Me.SixthRadioButton.Name = "chbResultadosHoja"
        Me.SixthRadioButton.Size = New System.Drawing.Size(126, 17)
        Me.SixthRadioButton.TabIndex = 0
        Me.SixthRadioButton.TabStop = True
        Me.SixthRadioButton.Text = "Combinar contenidos"
        Me.SixthRadioButton.UseVisualStyleBackColor = True
        '
        'lblArchivosImportar
        '
        Me.lblArchivosImportar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblArchivosImportar.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblArchivosImportar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArchivosImportar.Location = New System.Drawing.Point(0, 38)
        Me.lblArchivosImportar.Name = "lblArchivosImportar"
        Me.lblArchivosImportar.Padding = New System.Windows.Forms.Padding(5)
        Me.lblArchivosImportar.Size = New System.Drawing.Size(984, 28)
        Me.lblArchivosImportar.TabIndex = 18
        Me.lblArchivosImportar.Text = "Base de datos del Migrador (SIP_Migrador.mdb)"
        Me.lblArchivosImportar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnDepuraciones
        '
        Me.pnDepuraciones.AutoScroll = True
        Me.pnDepuraciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnDepuraciones.Controls.Add(Me.pnDatosDepuracion)
        Me.pnDepuraciones.Controls.Add(Me.lblConsultaSIP)
        Me.pnDepuraciones.Location = New System.Drawing.Point(749, 473)
        Me.pnDepuraciones.Name = StringDecoder.GetString(-943684803)
        Me.pnDepuraciones.Size = New System.Drawing.Size(172, 113)
        Me.pnDepuraciones.TabIndex = 11
        '
        'pnDatosDepuracion
        '
        Me.pnDatosDepuracion.AutoSize = True
        Me.pnDatosDepuracion.Controls.Add(Me.ThirteenthLabel)
        Me.pnDatosDepuracion.Controls.Add(Me.SecondButton)
        Me.pnDatosDepuracion.Controls.Add(Me.lvBasesDepurar)
        Me.pnDatosDepuracion.Controls.Add(Me.Button1)
        Me.pnDatosDepuracion.Controls.Add(Me.btnInactivarAuditoria)
        Me.pnDatosDepuracion.Controls.Add(Me.Button4)
        Me.pnDatosDepuracion.Controls.Add(Me.Label50)
        Me.pnDatosDepuracion.Controls.Add(Me.Label48)
        Me.pnDatosDepuracion.Controls.Add(Me.Button5)
        Me.pnDatosDepuracion.Controls.Add(Me.Label49)
        Me.pnDatosDepuracion.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDatosDepuracion.Location = New System.Drawing.Point(0, 18)
        Me.pnDatosDepuracion.Name = "pnDatosDepuracion"
        Me.pnDatosDepuracion.Size = New System.Drawing.Size(153, 186)
        Me.pnDatosDepuracion.TabIndex = 0
        '
        'ThirteenthLabel
        '
        Me.ThirteenthLabel.Location = New System.Drawing.Point(3, 166)
        Me.ThirteenthLabel.Name = "lblDepurarRango"
        Me.ThirteenthLabel.Size = New System.Drawing.Size(160, 15)
        Me.ThirteenthLabel.TabIndex = 7
        Me.ThirteenthLabel.Text = "Rango de fechas a importar"
        Me.ThirteenthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondButton
        '
        Me.SecondButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SecondButton.Location = New System.Drawing.Point(169, 161)
        Me.SecondButton.Name = "btnDepurarRango"
        Me.SecondButton.Size = New System.Drawing.Size(318, 22)
        Me.SecondButton.TabIndex = 5
        Me.SecondButton.UseVisualStyleBackColor = False
        '
        'lvBasesDepurar
        '
        Me.lvBasesDepurar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5})
        Me.lvBasesDepurar.FullRowSelect = True
        Me.lvBasesDepurar.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvBasesDepurar.HideSelection = False
        Me.lvBasesDepurar.Location = New System.Drawing.Point(169, 3)
        Me.lvBasesDepurar.MultiSelect = False
        Me.lvBasesDepurar.Name = "lvBasesDepurar"
        Me.lvBasesDepurar.Size = New System.Drawing.Size(339, 96)
        Me.lvBasesDepurar.TabIndex = 0
        Me.lvBasesDepurar.UseCompatibleStateImageBehavior = False
        Me.lvBasesDepurar.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Width = 300
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(169, 105)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(318, 22)
        Me.Button1.TabIndex = 3
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnInactivarAuditoria
        '
        Me.btnInactivarAuditoria.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnInactivarAuditoria.Location = New System.Drawing.Point(169, 133)
        Me.btnInactivarAuditoria.Name = "btnInactivarAuditoria"
        Me.btnInactivarAuditoria.Size = New System.Drawing.Size(318, 22)
        Me.btnInactivarAuditoria.TabIndex = 4
        Me.btnInactivarAuditoria.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Location = New System.Drawing.Point(514, 25)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(27, 23)
        Me.Button4.TabIndex = 2
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(3, 7)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(160, 15)
        Me.Label50.TabIndex = 1
        Me.Label50.Text = "Usar mis datos"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(3, 138)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(160, 15)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "Inactivar BDs de auditoria"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.SystemColors.Control
        Me.Button5.Location = New System.Drawing.Point(514, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(27, 23)
        Me.Button5.TabIndex = 1
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(3, 110)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(160, 15)
        Me.Label49.TabIndex = 1
        Me.Label49.Text = "Calcular proximo envió a:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblConsultaSIP
        '
        Me.lblConsultaSIP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblConsultaSIP.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblConsultaSIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConsultaSIP.Location = New System.Drawing.Point(0, 0)
        Me.lblConsultaSIP.Name = "lblConsultaSIP"
        Me.lblConsultaSIP.Size = New System.Drawing.Size(153, 18)
        Me.lblConsultaSIP.TabIndex = 7
        Me.lblConsultaSIP.Text = "Consulta SIP"
        Me.lblConsultaSIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SecondPanel
        '
        Me.SecondPanel.Controls.Add(Me.DataGrid)
        Me.SecondPanel.Controls.Add(Me.ToolStrip)
        Me.SecondPanel.Location = New System.Drawing.Point(807, 240)
        Me.SecondPanel.Name = StringDecoder.GetString(-943684543)
        Me.SecondPanel.Size = New System.Drawing.Size(98, 59)
        Me.SecondPanel.TabIndex = 11
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGrid.ColumnHeadersHeight = 33
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(0, 25)
        Me.DataGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGrid.Name = "dgResultadosChecaBD_Disponible"
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.DataGrid.RowTemplate.Height = 18
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid.ShowCellToolTips = False
        Me.DataGrid.ShowEditingIcon = False
        Me.DataGrid.Size = New System.Drawing.Size(98, 34)
        Me.DataGrid.TabIndex = 8
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "tsBarraChecaBD_Disponible"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(98, 25)
        Me.ToolStrip.TabIndex = 10
        '
        'FourthPanel
        '
        Me.FourthPanel.Controls.Add(Me.pnDepuracionInicial)
        Me.FourthPanel.Location = New System.Drawing.Point(788, 354)
        Me.FourthPanel.Name = StringDecoder.GetString(-943664085)
        Me.FourthPanel.Size = New System.Drawing.Size(222, 62)
        Me.FourthPanel.TabIndex = 19
        '
        'pnDepuracionInicial
        '
        Me.pnDepuracionInicial.AutoSize = True
        Me.pnDepuracionInicial.Controls.Add(Me.ItemListBox)
        Me.pnDepuracionInicial.Controls.Add(Me.EighthLabel)
        Me.pnDepuracionInicial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDepuracionInicial.Location = New System.Drawing.Point(0, 0)
        Me.pnDepuracionInicial.Name = "pnDepuracionInicial"
        Me.pnDepuracionInicial.Size = New System.Drawing.Size(222, 170)
        Me.pnDepuracionInicial.TabIndex = 2
        '
        'ItemListBox
        '
        Me.ItemListBox.FormattingEnabled = True
        Me.ItemListBox.Location = New System.Drawing.Point(169, 7)
        Me.ItemListBox.Name = "lstDepuracionInicial"
        Me.ItemListBox.Size = New System.Drawing.Size(376, 160)
        Me.ItemListBox.TabIndex = 2
        '
        'EighthLabel
        '
        Me.EighthLabel.Location = New System.Drawing.Point(3, 7)
        Me.EighthLabel.Name = "Label6"
        Me.EighthLabel.Size = New System.Drawing.Size(160, 15)
        Me.EighthLabel.TabIndex = 1
        Me.EighthLabel.Text = "Depuración inicial"
        Me.EighthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SeventhPanel
        '
        Me.SeventhPanel.AutoScroll = True
        Me.SeventhPanel.Controls.Add(Me.ButtonPanel)
        Me.SeventhPanel.Controls.Add(Me.ContentPanel)
        Me.SeventhPanel.Controls.Add(Me.FooterPanel)
        Me.SeventhPanel.Controls.Add(Me.MainPanel)
        Me.SeventhPanel.Location = New System.Drawing.Point(10, 87)
        Me.SeventhPanel.Name = StringDecoder.GetString(-943664118)
        Me.SeventhPanel.Size = New System.Drawing.Size(670, 340)
        Me.SeventhPanel.TabIndex = 20
        Me.SeventhPanel.Visible = False
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.PrimaryGrid)
        Me.ButtonPanel.Controls.Add(Me.DetailGrid)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 279)
        Me.ButtonPanel.Name = "pnEliminarBases"
        Me.ButtonPanel.Size = New System.Drawing.Size(653, 600)
        Me.ButtonPanel.TabIndex = 3
        '
        'PrimaryGrid
        '
        Me.PrimaryGrid.AllowUserToAddRows = False
        Me.PrimaryGrid.AllowUserToDeleteRows = False
        Me.PrimaryGrid.AllowUserToResizeRows = False
        Me.PrimaryGrid.BackgroundColor = System.Drawing.Color.White
        Me.PrimaryGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.PrimaryGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrimaryGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.PrimaryGrid.ColumnHeadersHeight = 33
        Me.PrimaryGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.PrimaryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrimaryGrid.EnableHeadersVisualStyles = False
        Me.PrimaryGrid.Location = New System.Drawing.Point(0, 0)
        Me.PrimaryGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.PrimaryGrid.MultiSelect = False
        Me.PrimaryGrid.Name = "dgDepurar"
        Me.PrimaryGrid.RowHeadersVisible = False
        Me.PrimaryGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrimaryGrid.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.PrimaryGrid.RowTemplate.Height = 18
        Me.PrimaryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.PrimaryGrid.ShowCellToolTips = False
        Me.PrimaryGrid.ShowEditingIcon = False
        Me.PrimaryGrid.Size = New System.Drawing.Size(353, 600)
        Me.PrimaryGrid.TabIndex = 16
        '
        'DetailGrid
        '
        Me.DetailGrid.AllowUserToAddRows = False
        Me.DetailGrid.AllowUserToDeleteRows = False
        Me.DetailGrid.AllowUserToResizeRows = False
        Me.DetailGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DetailGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DetailGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.DetailGrid.ColumnHeadersHeight = 20
        Me.DetailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DetailGrid.Dock = System.Windows.Forms.DockStyle.Right
        Me.DetailGrid.EnableHeadersVisualStyles = False
        Me.DetailGrid.Location = New System.Drawing.Point(353, 0)
        Me.DetailGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.DetailGrid.MultiSelect = False
        Me.DetailGrid.Name = "dgDepurar_N"
        Me.DetailGrid.RowHeadersVisible = False
        Me.DetailGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailGrid.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.DetailGrid.RowTemplate.Height = 18
        Me.DetailGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.ColumnHeaderSelect
        Me.DetailGrid.ShowCellToolTips = False
        Me.DetailGrid.ShowEditingIcon = False
        Me.DetailGrid.Size = New System.Drawing.Size(300, 600)
        Me.DetailGrid.TabIndex = 15
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoSize = True
        Me.ContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContentPanel.Controls.Add(Me.StatusLabel)
        Me.ContentPanel.Controls.Add(Me.CaptureControl)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Location = New System.Drawing.Point(0, 162)
        Me.ContentPanel.Name = "gbHerramientasBaseDatos"
        Me.ContentPanel.Size = New System.Drawing.Size(653, 117)
        Me.ContentPanel.TabIndex = 2
        '
        'CaptureControl
        '
        Me.CaptureControl.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureControl.Bloqueado = False
        Me.CaptureControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureControl.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureControl.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureControl.ColumnaSeleccionada = 0
        Me.CaptureControl.Dibujar = False
        Me.CaptureControl.LineaSeleccionada = 0
        Me.CaptureControl.Location = New System.Drawing.Point(173, 7)
        Me.CaptureControl.Name = "txtBDDWARE"
        Me.CaptureControl.NombreColumnaSeleccionada = ""
        Me.CaptureControl.Size = New System.Drawing.Size(508, 105)
        Me.CaptureControl.TabIndex = 8
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterPanel.Controls.Add(Me.ShowSummaryCheck)
        Me.FooterPanel.Controls.Add(Me.ShowDetailsCheck)
        Me.FooterPanel.Controls.Add(Me.EnabledCheck)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 92)
        Me.FooterPanel.Name = "gbBaseSalvado"
        Me.FooterPanel.Size = New System.Drawing.Size(653, 70)
        Me.FooterPanel.TabIndex = 1
        '
        'ShowSummaryCheck
        '
        Me.ShowSummaryCheck.AutoSize = True
        Me.ShowSummaryCheck.Checked = True
        Me.ShowSummaryCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowSummaryCheck.Location = New System.Drawing.Point(173, 48)
        Me.ShowSummaryCheck.Name = "ckbToBDDWARE"
        Me.ShowSummaryCheck.Size = New System.Drawing.Size(144, 17)
        Me.ShowSummaryCheck.TabIndex = 2
        Me.ShowSummaryCheck.Text = "A ""Microondas_LIB"""
        Me.ShowSummaryCheck.UseVisualStyleBackColor = True
        '
        'ShowDetailsCheck
        '
        Me.ShowDetailsCheck.AutoSize = True
        Me.ShowDetailsCheck.Checked = True
        Me.ShowDetailsCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowDetailsCheck.Location = New System.Drawing.Point(173, 25)
        Me.ShowDetailsCheck.Name = "ckbFromBDDWARE"
        Me.ShowDetailsCheck.Size = New System.Drawing.Size(206, 17)
        Me.ShowDetailsCheck.TabIndex = 1
        Me.ShowDetailsCheck.Text = "Desde ""Microondas_LIB.mdb"""
        Me.ShowDetailsCheck.UseVisualStyleBackColor = True
        '
        'EnabledCheck
        '
        Me.EnabledCheck.AutoSize = True
        Me.EnabledCheck.Location = New System.Drawing.Point(173, 2)
        Me.EnabledCheck.Name = "ckbBDDWARE"
        Me.EnabledCheck.Size = New System.Drawing.Size(125, 17)
        Me.EnabledCheck.TabIndex = 0
        Me.EnabledCheck.Text = "Mover tablas salvadas"
        Me.EnabledCheck.UseVisualStyleBackColor = True
        '
        'MainPanel
        '
        Me.MainPanel.AutoSize = True
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.TitleLabel)
        Me.MainPanel.Controls.Add(Me.OptionsPanel)
        Me.MainPanel.Controls.Add(Me.OptionsCheckBox)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "pnBD"
        Me.MainPanel.Size = New System.Drawing.Size(653, 92)
        Me.MainPanel.TabIndex = 0
        '
        'OptionsCheckBox
        '
        Me.OptionsCheckBox.AutoSize = True
        Me.OptionsCheckBox.Location = New System.Drawing.Point(379, 5)
        Me.OptionsCheckBox.Name = "OptionsCheckBox"
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(2, 7)
        Me.TitleLabel.Name = "Label29"
        Me.TitleLabel.Size = New System.Drawing.Size(160, 13)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = "Mover Bases de Datos"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.RadioNone)
        Me.OptionsPanel.Controls.Add(Me.RadioDaily)
        Me.OptionsPanel.Controls.Add(Me.RadioWeekly)
        Me.OptionsPanel.Controls.Add(Me.RadioMonthly)
        Me.OptionsPanel.Location = New System.Drawing.Point(173, 3)
        Me.OptionsPanel.Name = "pnFechasDesalojo"
        Me.OptionsPanel.Size = New System.Drawing.Size(200, 84)
        Me.OptionsPanel.TabIndex = 0
        Me.OptionsPanel.Tag = "formato_fechas"
        '
        'RadioNone
        '
        Me.RadioNone.AutoSize = True
        Me.RadioNone.Location = New System.Drawing.Point(0, 69)
        Me.RadioNone.Name = "rdbJuntas"
        Me.RadioNone.Size = New System.Drawing.Size(96, 17)
        Me.RadioNone.TabIndex = 3
        Me.RadioNone.Text = "Normalizadas"
        Me.RadioNone.UseVisualStyleBackColor = True
        '
        'RadioDaily
        '
        Me.RadioDaily.AutoSize = True
        Me.RadioDaily.Location = New System.Drawing.Point(0, 46)
        Me.RadioDaily.Name = "rdbSeparadas"
        Me.RadioDaily.Size = New System.Drawing.Size(102, 17)
        Me.RadioDaily.TabIndex = 2
        Me.RadioDaily.Text = "Separadas BD"
        Me.RadioDaily.UseVisualStyleBackColor = True
        '
        'RadioWeekly
        '
        Me.RadioWeekly.AutoSize = True
        Me.RadioWeekly.Location = New System.Drawing.Point(0, 0)
        Me.RadioWeekly.Name = "rdbTodas"
        Me.RadioWeekly.Size = New System.Drawing.Size(114, 17)
        Me.RadioWeekly.TabIndex = 0
        Me.RadioWeekly.Text = "Borrar Todas/includ"
        Me.RadioWeekly.UseVisualStyleBackColor = True
        '
        'RadioMonthly
        '
        Me.RadioMonthly.AutoSize = True
        Me.RadioMonthly.Checked = True
        Me.RadioMonthly.Location = New System.Drawing.Point(0, 23)
        Me.RadioMonthly.Name = "rdbNinguna"
        Me.RadioMonthly.Size = New System.Drawing.Size(88, 17)
        Me.RadioMonthly.TabIndex = 1
        Me.RadioMonthly.TabStop = True
        Me.RadioMonthly.Text = "Ninguna"
        Me.RadioMonthly.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(7, 7)
        Me.StatusLabel.Name = "Label14"
        Me.StatusLabel.Size = New System.Drawing.Size(160, 13)
        Me.StatusLabel.TabIndex = 3
        Me.StatusLabel.Text = "Tablas a salvar"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_clHerramientas
        '
        Me.ClientSize = New System.Drawing.Size(984, 551)
        Me.Controls.Add(Me.pnDepuraciones)
        Me.Controls.Add(Me.pnCapturas)
        Me.Controls.Add(Me.FourthPanel)
        Me.Controls.Add(Me.pnImportaciones)
        Me.Controls.Add(Me.SeventhPanel)
        Me.Controls.Add(Me.SecondPanel)
        Me.Controls.Add(Me.lblArchivosImportar)
        Me.Controls.Add(Me.tsBarra)
        Me.Name = "frm_clHerramientas"
        Me.Controls.SetChildIndex(Me.tsBarra, 0)
        Me.Controls.SetChildIndex(Me.lblArchivosImportar, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.SecondPanel, 0)
        Me.Controls.SetChildIndex(Me.SeventhPanel, 0)
        Me.Controls.SetChildIndex(Me.pnImportaciones, 0)
        Me.Controls.SetChildIndex(Me.FourthPanel, 0)
        Me.Controls.SetChildIndex(Me.pnCapturas, 0)
        Me.Controls.SetChildIndex(Me.pnDepuraciones, 0)
        Me.pnImportaciones.ResumeLayout(False)
        Me.pnImportaciones.PerformLayout()
        Me.pnEstadoMigracion.ResumeLayout(False)
        Me.pnEstadoMigracion.PerformLayout()
        Me.FirstPanel.ResumeLayout(False)
        Me.FirstPanel.PerformLayout()
        Me.pnEstadoBDPrincipal.ResumeLayout(False)
        Me.pnEstadoBDPrincipal.PerformLayout()
        Me.pnFechasImp.ResumeLayout(False)
        Me.pnFechasImp.PerformLayout()
        Me.pnHerramientasSIP.ResumeLayout(False)
        Me.pnHerramientasSIP.PerformLayout()
        Me.SixthPanel.ResumeLayout(False)
        Me.SixthPanel.PerformLayout()
        Me.ThirdPanel.ResumeLayout(False)
        Me.ThirdPanel.PerformLayout()
        Me.pnCapturas.ResumeLayout(False)
        Me.pnCapturas.PerformLayout()
        Me.gbArchivosCodigos.ResumeLayout(False)
        Me.gbArchivosCodigos.PerformLayout()
        Me.pnDepuraciones.ResumeLayout(False)
        Me.pnDepuraciones.PerformLayout()
        Me.pnDatosDepuracion.ResumeLayout(False)
        Me.SecondPanel.ResumeLayout(False)
        Me.SecondPanel.PerformLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FourthPanel.ResumeLayout(False)
        Me.FourthPanel.PerformLayout()
        Me.pnDepuracionInicial.ResumeLayout(False)
        Me.SeventhPanel.ResumeLayout(False)
        Me.SeventhPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        CType(Me.PrimaryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
