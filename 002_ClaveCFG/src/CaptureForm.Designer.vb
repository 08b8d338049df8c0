Partial Friend NotInheritable Class CaptureForm
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(StringResolver.Decode(-2072549389), System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(StringResolver.Decode(-2072549414), System.Windows.Forms.HorizontalAlignment.Left)
        Me.SetOuterPanel(New System.Windows.Forms.Panel())
        Me.SetScrollPanel(New System.Windows.Forms.Panel())
        Me.SetBottomPanel(New System.Windows.Forms.Panel())
        Me.SetCaptura(New objCaptura.Captura())
        Me.SetPrimaryButton(New System.Windows.Forms.Button())
        Me.SetSecondaryButton(New System.Windows.Forms.Button())
        Me.SetFirstLabel(New System.Windows.Forms.Label())
        Me.SetRightPanel(New System.Windows.Forms.Panel())
        Me.SetSelectedCapture(New objCaptura.Captura())
        Me.SetNextButton(New System.Windows.Forms.Button())
        Me.SetPreviousButton(New System.Windows.Forms.Button())
        Me.SetErrorLabel(New System.Windows.Forms.Label())
        Me.SetFilterPanel(New System.Windows.Forms.Panel())
        Me.SetLastCapture(New objCaptura.Captura())
        Me.SetExportButton(New System.Windows.Forms.Button())
        Me.SetImportButton(New System.Windows.Forms.Button())
        Me.SetMessageLabel(New System.Windows.Forms.Label())
        Me.SetHostPanel(New System.Windows.Forms.Panel())
        Me.SetValueBox(New System.Windows.Forms.TextBox())
        Me.SetTitleLabel(New System.Windows.Forms.Label())
        Me.SetStatusLabel(New System.Windows.Forms.Label())
        Me.SetSearchPanel(New System.Windows.Forms.Panel())
        Me.SetRemoveButton(New System.Windows.Forms.Button())
        Me.SetSearchTextBox(New System.Windows.Forms.TextBox())
        Me.SetSearchButton(New System.Windows.Forms.Button())
        Me.SetFilterTextBox(New System.Windows.Forms.TextBox())
        Me.SetSearchLabel(New System.Windows.Forms.Label())
        Me.SetGroup1Panel(New System.Windows.Forms.Panel())
        Me.SetGroup1List(New System.Windows.Forms.ListView())
        Me.SetGroup1Column(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup1Button1(New System.Windows.Forms.Button())
        Me.SetGroup1Button2(New System.Windows.Forms.Button())
        Me.SetGroup1Label(New System.Windows.Forms.Label())
        Me.SetGroup2Panel(New System.Windows.Forms.Panel())
        Me.SetGroup2Capture(New objCaptura.Captura())
        Me.SetGroup2Button1(New System.Windows.Forms.Button())
        Me.SetGroup2Button2(New System.Windows.Forms.Button())
        Me.SetGroup2Label(New System.Windows.Forms.Label())
        Me.SetGroup3Panel(New System.Windows.Forms.Panel())
        Me.SetGroup3List(New System.Windows.Forms.ListView())
        Me.SetGroup3Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup3Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup3Button1(New System.Windows.Forms.Button())
        Me.SetGroup3Button2(New System.Windows.Forms.Button())
        Me.SetGroup3Button3(New System.Windows.Forms.Button())
        Me.SetGroup3Button4(New System.Windows.Forms.Button())
        Me.SetGroup3Label(New System.Windows.Forms.Label())
        Me.SetGroup4Panel(New System.Windows.Forms.Panel())
        Me.SetGroup4List(New System.Windows.Forms.ListView())
        Me.SetGroup4Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup4Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup4Button1(New System.Windows.Forms.Button())
        Me.SetGroup4Button2(New System.Windows.Forms.Button())
        Me.SetGroup4Button3(New System.Windows.Forms.Button())
        Me.SetGroup4Button4(New System.Windows.Forms.Button())
        Me.SetGroup4Label(New System.Windows.Forms.Label())
        Me.SetGroup5Panel(New System.Windows.Forms.Panel())
        Me.SetGroup5Label(New System.Windows.Forms.Label())
        Me.SetGroup5Button1(New System.Windows.Forms.Button())
        Me.SetGroup5List(New System.Windows.Forms.ListView())
        Me.SetGroup5Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup5Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup5Button2(New System.Windows.Forms.Button())
        Me.SetGroup6Panel(New System.Windows.Forms.Panel())
        Me.SetGroup6Button1(New System.Windows.Forms.Button())
        Me.SetGroup6Button2(New System.Windows.Forms.Button())
        Me.SetGroup6List(New System.Windows.Forms.ListView())
        Me.SetGroup6Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup6Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup6Button3(New System.Windows.Forms.Button())
        Me.SetGroup6Button4(New System.Windows.Forms.Button())
        Me.SetGroup6Label(New System.Windows.Forms.Label())
        Me.SetGroup7Panel(New System.Windows.Forms.Panel())
        Me.SetGroup7Label(New System.Windows.Forms.Label())
        Me.SetGroup7Button1(New System.Windows.Forms.Button())
        Me.SetGroup7List(New System.Windows.Forms.ListView())
        Me.SetGroup7Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup7Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup7Button2(New System.Windows.Forms.Button())
        Me.SetGroup8Panel(New System.Windows.Forms.Panel())
        Me.SetGroup8TextBox(New System.Windows.Forms.TextBox())
        Me.SetGroup8Caption(New System.Windows.Forms.Label())
        Me.SetGroup8List(New System.Windows.Forms.ListView())
        Me.SetGroup8Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup8Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup8Button1(New System.Windows.Forms.Button())
        Me.SetGroup8Button2(New System.Windows.Forms.Button())
        Me.SetGroup8Button3(New System.Windows.Forms.Button())
        Me.SetGroup8Button4(New System.Windows.Forms.Button())
        Me.SetGroup8Label(New System.Windows.Forms.Label())
        Me.SetGroup9Panel(New System.Windows.Forms.Panel())
        Me.SetGroup9List(New System.Windows.Forms.ListView())
        Me.SetGroup9Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup9Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup9Button1(New System.Windows.Forms.Button())
        Me.SetGroup9Button2(New System.Windows.Forms.Button())
        Me.SetGroup9Button3(New System.Windows.Forms.Button())
        Me.SetGroup9Button4(New System.Windows.Forms.Button())
        Me.SetGroup9Label(New System.Windows.Forms.Label())
        Me.SetGroup10Panel(New System.Windows.Forms.Panel())
        Me.SetGroup10TextBox(New System.Windows.Forms.TextBox())
        Me.SetGroup10Caption(New System.Windows.Forms.Label())
        Me.SetGroup10List(New System.Windows.Forms.ListView())
        Me.SetGroup10Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup10Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup10Button1(New System.Windows.Forms.Button())
        Me.SetGroup10Button2(New System.Windows.Forms.Button())
        Me.SetGroup10Button3(New System.Windows.Forms.Button())
        Me.SetGroup10Button4(New System.Windows.Forms.Button())
        Me.SetGroup10Label(New System.Windows.Forms.Label())
        Me.SetGroup11Panel(New System.Windows.Forms.Panel())
        Me.SetGroup11List(New System.Windows.Forms.ListView())
        Me.SetGroup11Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup11Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup11Button1(New System.Windows.Forms.Button())
        Me.SetGroup11Button2(New System.Windows.Forms.Button())
        Me.SetGroup11Button3(New System.Windows.Forms.Button())
        Me.SetGroup11Button4(New System.Windows.Forms.Button())
        Me.SetGroup11Button5(New System.Windows.Forms.Button())
        Me.SetGroup11Label(New System.Windows.Forms.Label())
        Me.SetGroup12Panel(New System.Windows.Forms.Panel())
        Me.SetGroup12List(New System.Windows.Forms.ListView())
        Me.SetGroup12Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup12Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup12Button1(New System.Windows.Forms.Button())
        Me.SetGroup12Button2(New System.Windows.Forms.Button())
        Me.SetGroup12Label(New System.Windows.Forms.Label())
        Me.SetGroup13Panel(New System.Windows.Forms.Panel())
        Me.SetGroup13List(New System.Windows.Forms.ListView())
        Me.SetGroup13Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup13Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup13Button1(New System.Windows.Forms.Button())
        Me.SetGroup13Button2(New System.Windows.Forms.Button())
        Me.SetGroup13Label(New System.Windows.Forms.Label())
        Me.SetGroup14Panel(New System.Windows.Forms.Panel())
        Me.SetGroup14List(New System.Windows.Forms.ListView())
        Me.SetGroup14Column1(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup14Column2(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup14Button1(New System.Windows.Forms.Button())
        Me.SetGroup14Button2(New System.Windows.Forms.Button())
        Me.SetGroup14Label(New System.Windows.Forms.Label())
        Me.SetButtonPanel(New System.Windows.Forms.Panel())
        Me.SetFieldList(New System.Windows.Forms.ListView())
        Me.SetNameColumn(New System.Windows.Forms.ColumnHeader())
        Me.SetValueColumn(New System.Windows.Forms.ColumnHeader())
        Me.SetPrintButton(New System.Windows.Forms.Button())
        Me.SetRefreshButton(New System.Windows.Forms.Button())
        Me.SetHintLabel(New System.Windows.Forms.Label())
        Me.SetGroup15Panel(New System.Windows.Forms.Panel())
        Me.SetHeaderPanel(New System.Windows.Forms.Panel())
        Me.SetHeaderCheck1(New System.Windows.Forms.CheckBox())
        Me.SetEnabledCheck(New System.Windows.Forms.CheckBox())
        Me.SetHeaderCheck3(New System.Windows.Forms.CheckBox())
        Me.SetFooterPanel(New System.Windows.Forms.Panel())
        Me.SetFooterCheck1(New System.Windows.Forms.CheckBox())
        Me.SetFooterCheck2(New System.Windows.Forms.CheckBox())
        Me.SetGroup15Label(New System.Windows.Forms.Label())
        Me.SetToolbarPanel(New System.Windows.Forms.Panel())
        Me.SetDetailPanel2(New System.Windows.Forms.Panel())
        Me.SetContentPanel(New System.Windows.Forms.Panel())
        Me.SetPendingCapture(New objCaptura.Captura())
        Me.SetSaveButton(New System.Windows.Forms.Button())
        Me.SetCancelButton(New System.Windows.Forms.Button())
        Me.SetAddButton(New System.Windows.Forms.Button())
        Me.SetRemoveButton2(New System.Windows.Forms.Button())
        Me.SetSummaryPanel(New System.Windows.Forms.Panel())
        Me.SetRecordGrid(New System.Windows.Forms.DataGridView())
        Me.SetCountLabel(New System.Windows.Forms.Label())
        Me.SetGroup16Panel(New System.Windows.Forms.Panel())
        Me.SetDateLabel(New System.Windows.Forms.Label())
        Me.SetActiveCapture(New objCaptura.Captura())
        Me.SetGroup16Button1(New System.Windows.Forms.Button())
        Me.SetGroup16Button2(New System.Windows.Forms.Button())
        Me.SetGroup16Button3(New System.Windows.Forms.Button())
        Me.SetGroup16Label(New System.Windows.Forms.Label())
        Me.SetGroup16Button4(New System.Windows.Forms.Button())
        Me.SetGroup17Panel(New System.Windows.Forms.Panel())
        Me.SetGroup17List(New System.Windows.Forms.ListView())
        Me.SetGroup17Column(New System.Windows.Forms.ColumnHeader())
        Me.SetGroup17Caption(New System.Windows.Forms.Label())
        Me.SetGroup17Label(New System.Windows.Forms.Label())
        Me.SetDetailPanel(New System.Windows.Forms.Panel())
        Me.SetDetailLabel(New System.Windows.Forms.Label())
        Me.SetDetailTextBox(New System.Windows.Forms.TextBox())
        Me.SetStatusLabel2(New System.Windows.Forms.Label())
        Me.SetTopPanel(New System.Windows.Forms.Panel())
        Me.SetDebugCheck(New System.Windows.Forms.CheckBox())
        Me.SetBorderPanel(New System.Windows.Forms.Panel())
        Me.SetAutoSaveCheck(New System.Windows.Forms.CheckBox())
        Me.SetGroup18Panel(New System.Windows.Forms.Panel())
        Me.SetGroup18Check(New System.Windows.Forms.CheckBox())
        Me.SetLeftPanel(New System.Windows.Forms.Panel())
        Me.SetShowHiddenCheck(New System.Windows.Forms.CheckBox())
        Me.SetFirstPanel(New System.Windows.Forms.Panel())
        Me.SetConfirmCheckBox(New System.Windows.Forms.CheckBox())
        Me.SetGroup19Panel(New System.Windows.Forms.Panel())
        Me.SetConfirmCheck(New System.Windows.Forms.CheckBox())
        Me.SetGroup19Check(New System.Windows.Forms.CheckBox())
        Me.SetListPanel(New System.Windows.Forms.Panel())
        Me.SetSecondCatalogPicker(New DrataLor.ocxCatalogoFiscal())
        Me.SetSecondCatalogLabel(New System.Windows.Forms.Label())
        Me.SetCatalogPicker(New DrataLor.ocxCatalogoFiscal())
        Me.SetCatalogLabel(New System.Windows.Forms.Label())
        Me.GetOuterPanel().SuspendLayout()
        Me.GetScrollPanel().SuspendLayout()
        Me.GetBottomPanel().SuspendLayout()
        Me.GetRightPanel().SuspendLayout()
        Me.GetFilterPanel().SuspendLayout()
        Me.GetHostPanel().SuspendLayout()
        Me.GetSearchPanel().SuspendLayout()
        Me.GetGroup1Panel().SuspendLayout()
        Me.GetGroup2Panel().SuspendLayout()
        Me.GetGroup3Panel().SuspendLayout()
        Me.GetGroup4Panel().SuspendLayout()
        Me.GetGroup5Panel().SuspendLayout()
        Me.GetGroup6Panel().SuspendLayout()
        Me.GetGroup7Panel().SuspendLayout()
        Me.GetGroup8Panel().SuspendLayout()
        Me.GetGroup9Panel().SuspendLayout()
        Me.GetGroup10Panel().SuspendLayout()
        Me.GetGroup11Panel().SuspendLayout()
        Me.GetGroup12Panel().SuspendLayout()
        Me.GetGroup13Panel().SuspendLayout()
        Me.GetGroup14Panel().SuspendLayout()
        Me.GetButtonPanel().SuspendLayout()
        Me.GetGroup15Panel().SuspendLayout()
        Me.GetHeaderPanel().SuspendLayout()
        Me.GetFooterPanel().SuspendLayout()
        Me.GetToolbarPanel().SuspendLayout()
        Me.GetDetailPanel().SuspendLayout()
        Me.GetContentPanel().SuspendLayout()
        Me.GetSummaryPanel().SuspendLayout()
        CType(Me.GetRecordGrid(), System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetGroup16Panel().SuspendLayout()
        Me.GetGroup17Panel().SuspendLayout()
        Me.GetDetailPanel2().SuspendLayout()
        Me.GetTopPanel().SuspendLayout()
        Me.GetBorderPanel().SuspendLayout()
        Me.GetGroup18Panel().SuspendLayout()
        Me.GetLeftPanel().SuspendLayout()
        Me.GetFirstPanel().SuspendLayout()
        Me.GetGroup19Panel().SuspendLayout()
        Me.GetListPanel().SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterPanel
        '
        Me.GetOuterPanel().Controls.Add(Me.GetScrollPanel())
        Me.GetOuterPanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetOuterPanel().Location = New System.Drawing.Point(10, 0)
        Me.GetOuterPanel().Name = StringResolver.Decode(-2072626807)
        Me.GetOuterPanel().Padding = New System.Windows.Forms.Padding(10)
        Me.GetOuterPanel().Size = New System.Drawing.Size(809, 533)
        Me.GetOuterPanel().TabIndex = 0
        '
        'ScrollPanel
        '
        Me.GetScrollPanel().AutoScroll = True
        Me.GetScrollPanel().Controls.Add(Me.GetBottomPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetRightPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetFilterPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetHostPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetSearchPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup1Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup2Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup3Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup4Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup5Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup6Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup7Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup8Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup9Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup10Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup11Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup12Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup13Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup14Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetButtonPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup15Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetToolbarPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup16Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup17Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetDetailPanel2())
        Me.GetScrollPanel().Controls.Add(Me.GetTopPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetBorderPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup18Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetLeftPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetFirstPanel())
        Me.GetScrollPanel().Controls.Add(Me.GetGroup19Panel())
        Me.GetScrollPanel().Controls.Add(Me.GetListPanel())
        Me.GetScrollPanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetScrollPanel().Location = New System.Drawing.Point(10, 10)
        Me.GetScrollPanel().Name = StringResolver.Decode(-2072616424)
        Me.GetScrollPanel().Size = New System.Drawing.Size(789, 513)
        Me.GetScrollPanel().TabIndex = 0
        '
        'BottomPanel
        '
        Me.GetBottomPanel().AutoSize = True
        Me.GetBottomPanel().Controls.Add(Me.GetCaptura())
        Me.GetBottomPanel().Controls.Add(Me.GetPrimaryButton())
        Me.GetBottomPanel().Controls.Add(Me.GetSecondaryButton())
        Me.GetBottomPanel().Controls.Add(Me.GetFirstLabel())
        Me.GetBottomPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetBottomPanel().Location = New System.Drawing.Point(0, 3354)
        Me.GetBottomPanel().Name = StringResolver.Decode(-2072549430)
        Me.GetBottomPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetBottomPanel().Size = New System.Drawing.Size(772, 158)
        Me.GetBottomPanel().TabIndex = 31
        Me.GetBottomPanel().Visible = False
        '
        'Captura
        '
        Me.GetCaptura().BackColor = System.Drawing.SystemColors.Control
        Me.GetCaptura().Bloqueado = False
        Me.GetCaptura().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetCaptura().ColorFondo = System.Drawing.Color.Empty
        Me.GetCaptura().ColorTitulo = System.Drawing.Color.Empty
        Me.GetCaptura().ColumnaSeleccionada = 0
        Me.GetCaptura().Dibujar = False
        Me.GetCaptura().LineaSeleccionada = 0
        Me.GetCaptura().Location = New System.Drawing.Point(9, 24)
        Me.GetCaptura().Margin = New System.Windows.Forms.Padding(0)
        Me.GetCaptura().Name = StringResolver.Decode(-2072549826)
        Me.GetCaptura().NombreColumnaSeleccionada = String.Empty
        Me.GetCaptura().Size = New System.Drawing.Size(430, 129)
        Me.GetCaptura().TabIndex = 0
        '
        'PrimaryButton
        '
        Me.GetPrimaryButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetPrimaryButton().Location = New System.Drawing.Point(445, 46)
        Me.GetPrimaryButton().Name = StringResolver.Decode(-2072549874)
        Me.GetPrimaryButton().Size = New System.Drawing.Size(27, 23)
        Me.GetPrimaryButton().TabIndex = 2
        Me.GetPrimaryButton().UseVisualStyleBackColor = False
        '
        'SecondaryButton
        '
        Me.GetSecondaryButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetSecondaryButton().Location = New System.Drawing.Point(445, 24)
        Me.GetSecondaryButton().Name = StringResolver.Decode(-2072549773)
        Me.GetSecondaryButton().Size = New System.Drawing.Size(27, 23)
        Me.GetSecondaryButton().TabIndex = 1
        Me.GetSecondaryButton().UseVisualStyleBackColor = False
        '
        'FirstLabel
        '
        Me.GetFirstLabel().AutoSize = True
        Me.GetFirstLabel().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetFirstLabel().Location = New System.Drawing.Point(6, 5)
        Me.GetFirstLabel().Name = StringResolver.Decode(-2072549785)
        Me.GetFirstLabel().Size = New System.Drawing.Size(410, 16)
        Me.GetFirstLabel().TabIndex = 1
        Me.GetFirstLabel().Text = StringResolver.Decode(-2072549813)
        '
        'RightPanel
        '
        Me.GetRightPanel().AutoSize = True
        Me.GetRightPanel().Controls.Add(Me.GetSelectedCapture())
        Me.GetRightPanel().Controls.Add(Me.GetNextButton())
        Me.GetRightPanel().Controls.Add(Me.GetPreviousButton())
        Me.GetRightPanel().Controls.Add(Me.GetErrorLabel())
        Me.GetRightPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetRightPanel().Location = New System.Drawing.Point(0, 3196)
        Me.GetRightPanel().Name = StringResolver.Decode(-2072549738)
        Me.GetRightPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetRightPanel().Size = New System.Drawing.Size(772, 158)
        Me.GetRightPanel().TabIndex = 30
        Me.GetRightPanel().Visible = False
        '
        'SelectedCapture
        '
        Me.GetSelectedCapture().BackColor = System.Drawing.SystemColors.Control
        Me.GetSelectedCapture().Bloqueado = False
        Me.GetSelectedCapture().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetSelectedCapture().ColorFondo = System.Drawing.Color.Empty
        Me.GetSelectedCapture().ColorTitulo = System.Drawing.Color.Empty
        Me.GetSelectedCapture().ColumnaSeleccionada = 0
        Me.GetSelectedCapture().Dibujar = False
        Me.GetSelectedCapture().LineaSeleccionada = 0
        Me.GetSelectedCapture().Location = New System.Drawing.Point(9, 24)
        Me.GetSelectedCapture().Margin = New System.Windows.Forms.Padding(0)
        Me.GetSelectedCapture().Name = StringResolver.Decode(-2072549638)
        Me.GetSelectedCapture().NombreColumnaSeleccionada = String.Empty
        Me.GetSelectedCapture().Size = New System.Drawing.Size(430, 129)
        Me.GetSelectedCapture().TabIndex = 0
        '
        'NextButton
        '
        Me.GetNextButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetNextButton().Location = New System.Drawing.Point(445, 46)
        Me.GetNextButton().Name = StringResolver.Decode(-2072549676)
        Me.GetNextButton().Size = New System.Drawing.Size(27, 23)
        Me.GetNextButton().TabIndex = 2
        Me.GetNextButton().UseVisualStyleBackColor = False
        '
        'PreviousButton
        '
        Me.GetPreviousButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetPreviousButton().Location = New System.Drawing.Point(445, 24)
        Me.GetPreviousButton().Name = StringResolver.Decode(-2072551111)
        Me.GetPreviousButton().Size = New System.Drawing.Size(27, 23)
        Me.GetPreviousButton().TabIndex = 1
        Me.GetPreviousButton().UseVisualStyleBackColor = False
        '
        'ErrorLabel
        '
        Me.GetErrorLabel().AutoSize = True
        Me.GetErrorLabel().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetErrorLabel().Location = New System.Drawing.Point(6, 5)
        Me.GetErrorLabel().Name = StringResolver.Decode(-2072551123)
        Me.GetErrorLabel().Size = New System.Drawing.Size(393, 16)
        Me.GetErrorLabel().TabIndex = 1
        Me.GetErrorLabel().Text = StringResolver.Decode(-2072551151)
        '
        'FilterPanel
        '
        Me.GetFilterPanel().AutoSize = True
        Me.GetFilterPanel().Controls.Add(Me.GetLastCapture())
        Me.GetFilterPanel().Controls.Add(Me.GetExportButton())
        Me.GetFilterPanel().Controls.Add(Me.GetImportButton())
        Me.GetFilterPanel().Controls.Add(Me.GetMessageLabel())
        Me.GetFilterPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetFilterPanel().Location = New System.Drawing.Point(0, 3038)
        Me.GetFilterPanel().Name = StringResolver.Decode(-2072551077)
        Me.GetFilterPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetFilterPanel().Size = New System.Drawing.Size(772, 158)
        Me.GetFilterPanel().TabIndex = 29
        Me.GetFilterPanel().Visible = False
        '
        'LastCapture
        '
        Me.GetLastCapture().BackColor = System.Drawing.SystemColors.Control
        Me.GetLastCapture().Bloqueado = False
        Me.GetLastCapture().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLastCapture().ColorFondo = System.Drawing.Color.Empty
        Me.GetLastCapture().ColorTitulo = System.Drawing.Color.Empty
        Me.GetLastCapture().ColumnaSeleccionada = 0
        Me.GetLastCapture().Dibujar = False
        Me.GetLastCapture().LineaSeleccionada = 0
        Me.GetLastCapture().Location = New System.Drawing.Point(9, 24)
        Me.GetLastCapture().Margin = New System.Windows.Forms.Padding(0)
        Me.GetLastCapture().Name = StringResolver.Decode(-2072551089)
        Me.GetLastCapture().NombreColumnaSeleccionada = String.Empty
        Me.GetLastCapture().Size = New System.Drawing.Size(430, 129)
        Me.GetLastCapture().TabIndex = 0
        '
        'ExportButton
        '
        Me.GetExportButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetExportButton().Location = New System.Drawing.Point(445, 46)
        Me.GetExportButton().Name = StringResolver.Decode(-2072551005)
        Me.GetExportButton().Size = New System.Drawing.Size(27, 23)
        Me.GetExportButton().TabIndex = 2
        Me.GetExportButton().UseVisualStyleBackColor = False
        '
        'ImportButton
        '
        Me.GetImportButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetImportButton().Location = New System.Drawing.Point(445, 24)
        Me.GetImportButton().Name = StringResolver.Decode(-2072551020)
        Me.GetImportButton().Size = New System.Drawing.Size(27, 23)
        Me.GetImportButton().TabIndex = 1
        Me.GetImportButton().UseVisualStyleBackColor = False
        '
        'MessageLabel
        '
        Me.GetMessageLabel().AutoSize = True
        Me.GetMessageLabel().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetMessageLabel().Location = New System.Drawing.Point(6, 5)
        Me.GetMessageLabel().Name = StringResolver.Decode(-2072550920)
        Me.GetMessageLabel().Size = New System.Drawing.Size(380, 16)
        Me.GetMessageLabel().TabIndex = 1
        Me.GetMessageLabel().Text = StringResolver.Decode(-2072550932)
        '
        'HostPanel
        '
        Me.GetHostPanel().AutoSize = True
        Me.GetHostPanel().Controls.Add(Me.GetValueBox())
        Me.GetHostPanel().Controls.Add(Me.GetTitleLabel())
        Me.GetHostPanel().Controls.Add(Me.GetStatusLabel2())
        Me.GetHostPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetHostPanel().Location = New System.Drawing.Point(0, 2985)
        Me.GetHostPanel().Name = StringResolver.Decode(-2072551369)
        Me.GetHostPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetHostPanel().Size = New System.Drawing.Size(772, 53)
        Me.GetHostPanel().TabIndex = 28
        Me.GetHostPanel().Visible = False
        '
        'ValueBox
        '
        Me.GetValueBox().Location = New System.Drawing.Point(174, 25)
        Me.GetValueBox().Name = StringResolver.Decode(-2072624859)
        Me.GetValueBox().Size = New System.Drawing.Size(52, 20)
        Me.GetValueBox().TabIndex = 6
        Me.GetValueBox().Tag = StringResolver.Decode(-2072551397)
        '
        'TitleLabel
        '
        Me.GetTitleLabel().Location = New System.Drawing.Point(8, 28)
        Me.GetTitleLabel().Name = StringResolver.Decode(-2072624820)
        Me.GetTitleLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetTitleLabel().TabIndex = 7
        Me.GetTitleLabel().Text = StringResolver.Decode(-2072551413)
        Me.GetTitleLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusLabel2
        '
        Me.GetStatusLabel2().AutoSize = True
        Me.GetStatusLabel2().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetStatusLabel2().Location = New System.Drawing.Point(6, 5)
        Me.GetStatusLabel2().Name = StringResolver.Decode(-2072551306)
        Me.GetStatusLabel2().Size = New System.Drawing.Size(151, 16)
        Me.GetStatusLabel2().TabIndex = 0
        Me.GetStatusLabel2().Text = StringResolver.Decode(-2072551334)
        '
        'SearchPanel
        '
        Me.GetSearchPanel().AutoSize = True
        Me.GetSearchPanel().Controls.Add(Me.GetRemoveButton2())
        Me.GetSearchPanel().Controls.Add(Me.GetSearchTextBox())
        Me.GetSearchPanel().Controls.Add(Me.GetSearchButton())
        Me.GetSearchPanel().Controls.Add(Me.GetFilterTextBox())
        Me.GetSearchPanel().Controls.Add(Me.GetSearchLabel())
        Me.GetSearchPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetSearchPanel().Location = New System.Drawing.Point(0, 2904)
        Me.GetSearchPanel().Name = StringResolver.Decode(-2072551356)
        Me.GetSearchPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetSearchPanel().Size = New System.Drawing.Size(772, 81)
        Me.GetSearchPanel().TabIndex = 27
        Me.GetSearchPanel().Visible = False
        '
        'RemoveButton2
        '
        Me.GetRemoveButton2().BackColor = System.Drawing.SystemColors.Control
        Me.GetRemoveButton2().Location = New System.Drawing.Point(275, 50)
        Me.GetRemoveButton2().Name = StringResolver.Decode(-2072551256)
        Me.GetRemoveButton2().Size = New System.Drawing.Size(27, 23)
        Me.GetRemoveButton2().TabIndex = 3
        Me.GetRemoveButton2().UseVisualStyleBackColor = False
        '
        'SearchTextBox
        '
        Me.GetSearchTextBox().BackColor = System.Drawing.Color.White
        Me.GetSearchTextBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetSearchTextBox().Location = New System.Drawing.Point(8, 50)
        Me.GetSearchTextBox().Name = StringResolver.Decode(-2072551268)
        Me.GetSearchTextBox().ReadOnly = True
        Me.GetSearchTextBox().Size = New System.Drawing.Size(261, 20)
        Me.GetSearchTextBox().TabIndex = 2
        Me.GetSearchTextBox().Tag = ""
        '
        'SearchButton
        '
        Me.GetSearchButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetSearchButton().Location = New System.Drawing.Point(275, 24)
        Me.GetSearchButton().Name = StringResolver.Decode(-2072551175)
        Me.GetSearchButton().Size = New System.Drawing.Size(27, 23)
        Me.GetSearchButton().TabIndex = 1
        Me.GetSearchButton().UseVisualStyleBackColor = False
        '
        'FilterTextBox
        '
        Me.GetFilterTextBox().BackColor = System.Drawing.Color.White
        Me.GetFilterTextBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetFilterTextBox().Location = New System.Drawing.Point(8, 24)
        Me.GetFilterTextBox().Name = StringResolver.Decode(-2072630826)
        Me.GetFilterTextBox().ReadOnly = True
        Me.GetFilterTextBox().Size = New System.Drawing.Size(261, 20)
        Me.GetFilterTextBox().TabIndex = 0
        Me.GetFilterTextBox().Tag = ""
        '
        'SearchLabel
        '
        Me.GetSearchLabel().AutoSize = True
        Me.GetSearchLabel().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetSearchLabel().Location = New System.Drawing.Point(6, 5)
        Me.GetSearchLabel().Name = StringResolver.Decode(-2072551187)
        Me.GetSearchLabel().Size = New System.Drawing.Size(162, 16)
        Me.GetSearchLabel().TabIndex = 0
        Me.GetSearchLabel().Text = StringResolver.Decode(-2072551215)
        '
        'Group1Panel
        '
        Me.GetGroup1Panel().AutoSize = True
        Me.GetGroup1Panel().Controls.Add(Me.GetGroup1List())
        Me.GetGroup1Panel().Controls.Add(Me.GetGroup1Button1())
        Me.GetGroup1Panel().Controls.Add(Me.GetGroup1Button2())
        Me.GetGroup1Panel().Controls.Add(Me.GetGroup1Label())
        Me.GetGroup1Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup1Panel().Location = New System.Drawing.Point(0, 2776)
        Me.GetGroup1Panel().Name = StringResolver.Decode(-2072550598)
        Me.GetGroup1Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup1Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup1Panel().TabIndex = 26
        Me.GetGroup1Panel().Visible = False
        '
        'Group1List
        '
        Me.GetGroup1List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup1Column()})
        Me.GetGroup1List().FullRowSelect = True
        Me.GetGroup1List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup1List().HideSelection = False
        Me.GetGroup1List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup1List().MultiSelect = False
        Me.GetGroup1List().Name = StringResolver.Decode(-2072550610)
        Me.GetGroup1List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup1List().TabIndex = 0
        Me.GetGroup1List().UseCompatibleStateImageBehavior = False
        Me.GetGroup1List().View = System.Windows.Forms.View.Details
        '
        'Group1Column
        '
        Me.GetGroup1Column().Width = 300
        '
        'Group1Button1
        '
        Me.GetGroup1Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup1Button1().Location = New System.Drawing.Point(445, 46)
        Me.GetGroup1Button1().Name = StringResolver.Decode(-2072550653)
        Me.GetGroup1Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup1Button1().TabIndex = 2
        Me.GetGroup1Button1().UseVisualStyleBackColor = False
        '
        'Group1Button2
        '
        Me.GetGroup1Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup1Button2().Location = New System.Drawing.Point(445, 24)
        Me.GetGroup1Button2().Name = StringResolver.Decode(-2072550540)
        Me.GetGroup1Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup1Button2().TabIndex = 1
        Me.GetGroup1Button2().UseVisualStyleBackColor = False
        '
        'Group1Label
        '
        Me.GetGroup1Label().AutoSize = True
        Me.GetGroup1Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup1Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup1Label().Name = StringResolver.Decode(-2072550568)
        Me.GetGroup1Label().Size = New System.Drawing.Size(420, 16)
        Me.GetGroup1Label().TabIndex = 1
        Me.GetGroup1Label().Text = StringResolver.Decode(-2072550580)
        '
        'Group2Panel
        '
        Me.GetGroup2Panel().AutoSize = True
        Me.GetGroup2Panel().Controls.Add(Me.GetGroup2Capture())
        Me.GetGroup2Panel().Controls.Add(Me.GetGroup2Button1())
        Me.GetGroup2Panel().Controls.Add(Me.GetGroup2Button2())
        Me.GetGroup2Panel().Controls.Add(Me.GetGroup2Label())
        Me.GetGroup2Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup2Panel().Location = New System.Drawing.Point(0, 2618)
        Me.GetGroup2Panel().Name = StringResolver.Decode(-2072550514)
        Me.GetGroup2Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup2Panel().Size = New System.Drawing.Size(772, 158)
        Me.GetGroup2Panel().TabIndex = 25
        Me.GetGroup2Panel().Visible = False
        '
        'Group2Capture
        '
        Me.GetGroup2Capture().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup2Capture().Bloqueado = False
        Me.GetGroup2Capture().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetGroup2Capture().ColorFondo = System.Drawing.Color.Empty
        Me.GetGroup2Capture().ColorTitulo = System.Drawing.Color.Empty
        Me.GetGroup2Capture().ColumnaSeleccionada = 0
        Me.GetGroup2Capture().Dibujar = False
        Me.GetGroup2Capture().LineaSeleccionada = 0
        Me.GetGroup2Capture().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup2Capture().Margin = New System.Windows.Forms.Padding(0)
        Me.GetGroup2Capture().Name = StringResolver.Decode(-2072550413)
        Me.GetGroup2Capture().NombreColumnaSeleccionada = String.Empty
        Me.GetGroup2Capture().Size = New System.Drawing.Size(430, 129)
        Me.GetGroup2Capture().TabIndex = 0
        '
        'Group2Button1
        '
        Me.GetGroup2Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup2Button1().Location = New System.Drawing.Point(445, 46)
        Me.GetGroup2Button1().Name = StringResolver.Decode(-2072610223)
        Me.GetGroup2Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup2Button1().TabIndex = 2
        Me.GetGroup2Button1().UseVisualStyleBackColor = False
        '
        'Group2Button2
        '
        Me.GetGroup2Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup2Button2().Location = New System.Drawing.Point(445, 24)
        Me.GetGroup2Button2().Name = StringResolver.Decode(-2072610195)
        Me.GetGroup2Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup2Button2().TabIndex = 1
        Me.GetGroup2Button2().UseVisualStyleBackColor = False
        '
        'Group2Label
        '
        Me.GetGroup2Label().AutoSize = True
        Me.GetGroup2Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup2Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup2Label().Name = StringResolver.Decode(-2072627230)
        Me.GetGroup2Label().Size = New System.Drawing.Size(346, 16)
        Me.GetGroup2Label().TabIndex = 1
        Me.GetGroup2Label().Text = StringResolver.Decode(-2072550447)
        '
        'Group3Panel
        '
        Me.GetGroup3Panel().AutoSize = True
        Me.GetGroup3Panel().Controls.Add(Me.GetGroup3List())
        Me.GetGroup3Panel().Controls.Add(Me.GetGroup3Button1())
        Me.GetGroup3Panel().Controls.Add(Me.GetGroup3Button2())
        Me.GetGroup3Panel().Controls.Add(Me.GetGroup3Button3())
        Me.GetGroup3Panel().Controls.Add(Me.GetGroup3Button4())
        Me.GetGroup3Panel().Controls.Add(Me.GetGroup3Label())
        Me.GetGroup3Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup3Panel().Location = New System.Drawing.Point(0, 2490)
        Me.GetGroup3Panel().Name = StringResolver.Decode(-2072550873)
        Me.GetGroup3Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup3Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup3Panel().TabIndex = 24
        Me.GetGroup3Panel().Visible = False
        '
        'Group3List
        '
        Me.GetGroup3List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup3Column1(), Me.GetGroup3Column2()})
        Me.GetGroup3List().FullRowSelect = True
        Me.GetGroup3List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup3List().HideSelection = False
        Me.GetGroup3List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup3List().MultiSelect = False
        Me.GetGroup3List().Name = StringResolver.Decode(-2072550901)
        Me.GetGroup3List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup3List().TabIndex = 0
        Me.GetGroup3List().UseCompatibleStateImageBehavior = False
        Me.GetGroup3List().View = System.Windows.Forms.View.Details
        '
        'Group3Column1
        '
        Me.GetGroup3Column1().Width = 250
        '
        'Group3Column2
        '
        Me.GetGroup3Column2().Width = 150
        '
        'Group3Button1
        '
        Me.GetGroup3Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup3Button1().Location = New System.Drawing.Point(445, 97)
        Me.GetGroup3Button1().Name = StringResolver.Decode(-2072550796)
        Me.GetGroup3Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup3Button1().TabIndex = 4
        Me.GetGroup3Button1().UseVisualStyleBackColor = False
        '
        'Group3Button2
        '
        Me.GetGroup3Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup3Button2().Location = New System.Drawing.Point(445, 73)
        Me.GetGroup3Button2().Name = StringResolver.Decode(-2072550810)
        Me.GetGroup3Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup3Button2().TabIndex = 3
        Me.GetGroup3Button2().UseVisualStyleBackColor = False
        '
        'Group3Button3
        '
        Me.GetGroup3Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup3Button3().Location = New System.Drawing.Point(445, 46)
        Me.GetGroup3Button3().Name = StringResolver.Decode(-2072550840)
        Me.GetGroup3Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup3Button3().TabIndex = 2
        Me.GetGroup3Button3().UseVisualStyleBackColor = False
        '
        'Group3Button4
        '
        Me.GetGroup3Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup3Button4().Location = New System.Drawing.Point(445, 24)
        Me.GetGroup3Button4().Name = StringResolver.Decode(-2072550723)
        Me.GetGroup3Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup3Button4().TabIndex = 1
        Me.GetGroup3Button4().UseVisualStyleBackColor = False
        '
        'Group3Label
        '
        Me.GetGroup3Label().AutoSize = True
        Me.GetGroup3Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup3Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup3Label().Name = StringResolver.Decode(-2072550751)
        Me.GetGroup3Label().Size = New System.Drawing.Size(258, 16)
        Me.GetGroup3Label().TabIndex = 1
        Me.GetGroup3Label().Text = StringResolver.Decode(-2072550763)
        '
        'Group4Panel
        '
        Me.GetGroup4Panel().AutoSize = True
        Me.GetGroup4Panel().Controls.Add(Me.GetGroup4List())
        Me.GetGroup4Panel().Controls.Add(Me.GetGroup4Button1())
        Me.GetGroup4Panel().Controls.Add(Me.GetGroup4Button2())
        Me.GetGroup4Panel().Controls.Add(Me.GetGroup4Button3())
        Me.GetGroup4Panel().Controls.Add(Me.GetGroup4Button4())
        Me.GetGroup4Panel().Controls.Add(Me.GetGroup4Label())
        Me.GetGroup4Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup4Panel().Location = New System.Drawing.Point(0, 2362)
        Me.GetGroup4Panel().Name = StringResolver.Decode(-2072550676)
        Me.GetGroup4Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup4Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup4Panel().TabIndex = 23
        Me.GetGroup4Panel().Visible = False
        '
        'Group4List
        '
        Me.GetGroup4List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup4Column1(), Me.GetGroup4Column2()})
        Me.GetGroup4List().FullRowSelect = True
        Me.GetGroup4List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup4List().HideSelection = False
        Me.GetGroup4List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup4List().MultiSelect = False
        Me.GetGroup4List().Name = StringResolver.Decode(-2072550703)
        Me.GetGroup4List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup4List().TabIndex = 0
        Me.GetGroup4List().UseCompatibleStateImageBehavior = False
        Me.GetGroup4List().View = System.Windows.Forms.View.Details
        '
        'Group4Column1
        '
        Me.GetGroup4Column1().Width = 250
        '
        'Group4Column2
        '
        Me.GetGroup4Column2().Width = 150
        '
        'Group4Button1
        '
        Me.GetGroup4Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup4Button1().Location = New System.Drawing.Point(445, 97)
        Me.GetGroup4Button1().Name = StringResolver.Decode(-2072611447)
        Me.GetGroup4Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup4Button1().TabIndex = 4
        Me.GetGroup4Button1().UseVisualStyleBackColor = False
        '
        'Group4Button2
        '
        Me.GetGroup4Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup4Button2().Location = New System.Drawing.Point(445, 73)
        Me.GetGroup4Button2().Name = StringResolver.Decode(-2072611333)
        Me.GetGroup4Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup4Button2().TabIndex = 3
        Me.GetGroup4Button2().UseVisualStyleBackColor = False
        '
        'Group4Button3
        '
        Me.GetGroup4Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup4Button3().Location = New System.Drawing.Point(445, 46)
        Me.GetGroup4Button3().Name = StringResolver.Decode(-2072611347)
        Me.GetGroup4Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup4Button3().TabIndex = 2
        Me.GetGroup4Button3().UseVisualStyleBackColor = False
        '
        'Group4Button4
        '
        Me.GetGroup4Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup4Button4().Location = New System.Drawing.Point(445, 24)
        Me.GetGroup4Button4().Name = StringResolver.Decode(-2072611362)
        Me.GetGroup4Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup4Button4().TabIndex = 1
        Me.GetGroup4Button4().UseVisualStyleBackColor = False
        '
        'Group4Label
        '
        Me.GetGroup4Label().AutoSize = True
        Me.GetGroup4Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup4Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup4Label().Name = StringResolver.Decode(-2072632432)
        Me.GetGroup4Label().Size = New System.Drawing.Size(164, 16)
        Me.GetGroup4Label().TabIndex = 1
        Me.GetGroup4Label().Text = StringResolver.Decode(-2072543938)
        '
        'Group5Panel
        '
        Me.GetGroup5Panel().AutoSize = True
        Me.GetGroup5Panel().Controls.Add(Me.GetGroup5Label())
        Me.GetGroup5Panel().Controls.Add(Me.GetGroup5Button1())
        Me.GetGroup5Panel().Controls.Add(Me.GetGroup5List())
        Me.GetGroup5Panel().Controls.Add(Me.GetGroup5Button2())
        Me.GetGroup5Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup5Panel().Location = New System.Drawing.Point(0, 2234)
        Me.GetGroup5Panel().Name = StringResolver.Decode(-2072543971)
        Me.GetGroup5Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup5Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup5Panel().TabIndex = 22
        Me.GetGroup5Panel().Visible = False
        '
        'Group5Label
        '
        Me.GetGroup5Label().AutoSize = True
        Me.GetGroup5Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup5Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup5Label().Name = StringResolver.Decode(-2072543999)
        Me.GetGroup5Label().Size = New System.Drawing.Size(161, 16)
        Me.GetGroup5Label().TabIndex = 1
        Me.GetGroup5Label().Text = StringResolver.Decode(-2072543883)
        '
        'Group5Button1
        '
        Me.GetGroup5Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup5Button1().Location = New System.Drawing.Point(444, 24)
        Me.GetGroup5Button1().Name = StringResolver.Decode(-2072543906)
        Me.GetGroup5Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup5Button1().TabIndex = 1
        Me.GetGroup5Button1().UseVisualStyleBackColor = False
        '
        'Group5List
        '
        Me.GetGroup5List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup5Column1(), Me.GetGroup5Column2()})
        Me.GetGroup5List().FullRowSelect = True
        Me.GetGroup5List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup5List().HideSelection = False
        Me.GetGroup5List().Location = New System.Drawing.Point(8, 24)
        Me.GetGroup5List().MultiSelect = False
        Me.GetGroup5List().Name = StringResolver.Decode(-2072543934)
        Me.GetGroup5List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup5List().TabIndex = 0
        Me.GetGroup5List().UseCompatibleStateImageBehavior = False
        Me.GetGroup5List().View = System.Windows.Forms.View.Details
        '
        'Group5Column1
        '
        Me.GetGroup5Column1().Width = 250
        '
        'Group5Column2
        '
        Me.GetGroup5Column2().Width = 150
        '
        'Group5Button2
        '
        Me.GetGroup5Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup5Button2().Location = New System.Drawing.Point(444, 46)
        Me.GetGroup5Button2().Name = StringResolver.Decode(-2072543828)
        Me.GetGroup5Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup5Button2().TabIndex = 2
        Me.GetGroup5Button2().UseVisualStyleBackColor = False
        '
        'Group6Panel
        '
        Me.GetGroup6Panel().AutoSize = True
        Me.GetGroup6Panel().Controls.Add(Me.GetGroup6Button1())
        Me.GetGroup6Panel().Controls.Add(Me.GetGroup6Button2())
        Me.GetGroup6Panel().Controls.Add(Me.GetGroup6List())
        Me.GetGroup6Panel().Controls.Add(Me.GetGroup6Button3())
        Me.GetGroup6Panel().Controls.Add(Me.GetGroup6Button4())
        Me.GetGroup6Panel().Controls.Add(Me.GetGroup6Label())
        Me.GetGroup6Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup6Panel().Location = New System.Drawing.Point(0, 2104)
        Me.GetGroup6Panel().Name = StringResolver.Decode(-2072543855)
        Me.GetGroup6Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup6Panel().Size = New System.Drawing.Size(772, 130)
        Me.GetGroup6Panel().TabIndex = 21
        Me.GetGroup6Panel().Visible = False
        '
        'Group6Button1
        '
        Me.GetGroup6Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup6Button1().Location = New System.Drawing.Point(445, 99)
        Me.GetGroup6Button1().Name = StringResolver.Decode(-2072543867)
        Me.GetGroup6Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup6Button1().TabIndex = 4
        Me.GetGroup6Button1().UseVisualStyleBackColor = False
        '
        'Group6Button2
        '
        Me.GetGroup6Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup6Button2().Location = New System.Drawing.Point(445, 24)
        Me.GetGroup6Button2().Name = StringResolver.Decode(-2072621837)
        Me.GetGroup6Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup6Button2().TabIndex = 1
        Me.GetGroup6Button2().UseVisualStyleBackColor = False
        '
        'Group6List
        '
        Me.GetGroup6List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup6Column1(), Me.GetGroup6Column2()})
        Me.GetGroup6List().FullRowSelect = True
        Me.GetGroup6List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup6List().HideSelection = False
        Me.GetGroup6List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup6List().MultiSelect = False
        Me.GetGroup6List().Name = StringResolver.Decode(-2072543753)
        Me.GetGroup6List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup6List().TabIndex = 0
        Me.GetGroup6List().UseCompatibleStateImageBehavior = False
        Me.GetGroup6List().View = System.Windows.Forms.View.Details
        '
        'Group6Column1
        '
        Me.GetGroup6Column1().Width = 250
        '
        'Group6Column2
        '
        Me.GetGroup6Column2().Width = 150
        '
        'Group6Button3
        '
        Me.GetGroup6Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup6Button3().Location = New System.Drawing.Point(445, 46)
        Me.GetGroup6Button3().Name = StringResolver.Decode(-2072621849)
        Me.GetGroup6Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup6Button3().TabIndex = 2
        Me.GetGroup6Button3().UseVisualStyleBackColor = False
        '
        'Group6Button4
        '
        Me.GetGroup6Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup6Button4().Location = New System.Drawing.Point(445, 75)
        Me.GetGroup6Button4().Name = StringResolver.Decode(-2072543780)
        Me.GetGroup6Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup6Button4().TabIndex = 3
        Me.GetGroup6Button4().UseVisualStyleBackColor = False
        '
        'Group6Label
        '
        Me.GetGroup6Label().AutoSize = True
        Me.GetGroup6Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup6Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup6Label().Name = StringResolver.Decode(-2072543794)
        Me.GetGroup6Label().Size = New System.Drawing.Size(140, 16)
        Me.GetGroup6Label().TabIndex = 1
        Me.GetGroup6Label().Text = StringResolver.Decode(-2072544206)
        '
        'Group7Panel
        '
        Me.GetGroup7Panel().AutoSize = True
        Me.GetGroup7Panel().Controls.Add(Me.GetGroup7Label())
        Me.GetGroup7Panel().Controls.Add(Me.GetGroup7Button1())
        Me.GetGroup7Panel().Controls.Add(Me.GetGroup7List())
        Me.GetGroup7Panel().Controls.Add(Me.GetGroup7Button2())
        Me.GetGroup7Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup7Panel().Location = New System.Drawing.Point(0, 1976)
        Me.GetGroup7Panel().Name = StringResolver.Decode(-2072544230)
        Me.GetGroup7Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup7Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup7Panel().TabIndex = 20
        Me.GetGroup7Panel().Visible = False
        '
        'Group7Label
        '
        Me.GetGroup7Label().AutoSize = True
        Me.GetGroup7Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup7Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup7Label().Name = StringResolver.Decode(-2072544242)
        Me.GetGroup7Label().Size = New System.Drawing.Size(134, 16)
        Me.GetGroup7Label().TabIndex = 1
        Me.GetGroup7Label().Text = StringResolver.Decode(-2072544142)
        '
        'Group7Button1
        '
        Me.GetGroup7Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup7Button1().Location = New System.Drawing.Point(444, 24)
        Me.GetGroup7Button1().Name = StringResolver.Decode(-2072611986)
        Me.GetGroup7Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup7Button1().TabIndex = 1
        Me.GetGroup7Button1().UseVisualStyleBackColor = False
        '
        'Group7List
        '
        Me.GetGroup7List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup7Column1(), Me.GetGroup7Column2()})
        Me.GetGroup7List().FullRowSelect = True
        Me.GetGroup7List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup7List().HideSelection = False
        Me.GetGroup7List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup7List().MultiSelect = False
        Me.GetGroup7List().Name = StringResolver.Decode(-2072544163)
        Me.GetGroup7List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup7List().TabIndex = 0
        Me.GetGroup7List().UseCompatibleStateImageBehavior = False
        Me.GetGroup7List().View = System.Windows.Forms.View.Details
        '
        'Group7Column1
        '
        Me.GetGroup7Column1().Width = 250
        '
        'Group7Column2
        '
        Me.GetGroup7Column2().Width = 150
        '
        'Group7Button2
        '
        Me.GetGroup7Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup7Button2().Location = New System.Drawing.Point(444, 46)
        Me.GetGroup7Button2().Name = StringResolver.Decode(-2072544189)
        Me.GetGroup7Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup7Button2().TabIndex = 2
        Me.GetGroup7Button2().UseVisualStyleBackColor = False
        '
        'Group8Panel
        '
        Me.GetGroup8Panel().AutoSize = True
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8TextBox())
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8Caption())
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8List())
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8Button1())
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8Button2())
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8Button3())
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8Button4())
        Me.GetGroup8Panel().Controls.Add(Me.GetGroup8Label())
        Me.GetGroup8Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup8Panel().Location = New System.Drawing.Point(0, 1815)
        Me.GetGroup8Panel().Name = StringResolver.Decode(-2072544076)
        Me.GetGroup8Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup8Panel().Size = New System.Drawing.Size(772, 161)
        Me.GetGroup8Panel().TabIndex = 19
        Me.GetGroup8Panel().Visible = False
        '
        'Group8TextBox
        '
        Me.GetGroup8TextBox().Location = New System.Drawing.Point(174, 26)
        Me.GetGroup8TextBox().Name = StringResolver.Decode(-2072624876)
        Me.GetGroup8TextBox().Size = New System.Drawing.Size(52, 20)
        Me.GetGroup8TextBox().TabIndex = 0
        Me.GetGroup8TextBox().Tag = StringResolver.Decode(-2072544103)
        '
        'Group8Caption
        '
        Me.GetGroup8Caption().Location = New System.Drawing.Point(8, 29)
        Me.GetGroup8Caption().Name = StringResolver.Decode(-2072624748)
        Me.GetGroup8Caption().Size = New System.Drawing.Size(160, 15)
        Me.GetGroup8Caption().TabIndex = 5
        Me.GetGroup8Caption().Text = StringResolver.Decode(-2072544119)
        Me.GetGroup8Caption().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Group8List
        '
        Me.GetGroup8List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup8Column1(), Me.GetGroup8Column2()})
        Me.GetGroup8List().FullRowSelect = True
        Me.GetGroup8List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup8List().HideSelection = False
        Me.GetGroup8List().Location = New System.Drawing.Point(9, 57)
        Me.GetGroup8List().MultiSelect = False
        Me.GetGroup8List().Name = StringResolver.Decode(-2072544001)
        Me.GetGroup8List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup8List().TabIndex = 1
        Me.GetGroup8List().UseCompatibleStateImageBehavior = False
        Me.GetGroup8List().View = System.Windows.Forms.View.Details
        '
        'Group8Column1
        '
        Me.GetGroup8Column1().Width = 250
        '
        'Group8Column2
        '
        Me.GetGroup8Column2().Width = 150
        '
        'Group8Button1
        '
        Me.GetGroup8Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup8Button1().Location = New System.Drawing.Point(445, 130)
        Me.GetGroup8Button1().Name = StringResolver.Decode(-2072609204)
        Me.GetGroup8Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup8Button1().TabIndex = 5
        Me.GetGroup8Button1().UseVisualStyleBackColor = False
        '
        'Group8Button2
        '
        Me.GetGroup8Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup8Button2().Location = New System.Drawing.Point(445, 106)
        Me.GetGroup8Button2().Name = StringResolver.Decode(-2072609090)
        Me.GetGroup8Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup8Button2().TabIndex = 4
        Me.GetGroup8Button2().UseVisualStyleBackColor = False
        '
        'Group8Button3
        '
        Me.GetGroup8Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup8Button3().Location = New System.Drawing.Point(445, 79)
        Me.GetGroup8Button3().Name = StringResolver.Decode(-2072610717)
        Me.GetGroup8Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup8Button3().TabIndex = 3
        Me.GetGroup8Button3().UseVisualStyleBackColor = False
        '
        'Group8Button4
        '
        Me.GetGroup8Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup8Button4().Location = New System.Drawing.Point(445, 57)
        Me.GetGroup8Button4().Name = StringResolver.Decode(-2072609120)
        Me.GetGroup8Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup8Button4().TabIndex = 2
        Me.GetGroup8Button4().UseVisualStyleBackColor = False
        '
        'Group8Label
        '
        Me.GetGroup8Label().AutoSize = True
        Me.GetGroup8Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup8Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup8Label().Name = StringResolver.Decode(-2072544037)
        Me.GetGroup8Label().Size = New System.Drawing.Size(169, 16)
        Me.GetGroup8Label().TabIndex = 1
        Me.GetGroup8Label().Text = StringResolver.Decode(-2072544052)
        '
        'Group9Panel
        '
        Me.GetGroup9Panel().AutoSize = True
        Me.GetGroup9Panel().Controls.Add(Me.GetGroup9List())
        Me.GetGroup9Panel().Controls.Add(Me.GetGroup9Button1())
        Me.GetGroup9Panel().Controls.Add(Me.GetGroup9Button2())
        Me.GetGroup9Panel().Controls.Add(Me.GetGroup9Button3())
        Me.GetGroup9Panel().Controls.Add(Me.GetGroup9Button4())
        Me.GetGroup9Panel().Controls.Add(Me.GetGroup9Label())
        Me.GetGroup9Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup9Panel().Location = New System.Drawing.Point(0, 1687)
        Me.GetGroup9Panel().Name = StringResolver.Decode(-2072543445)
        Me.GetGroup9Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup9Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup9Panel().TabIndex = 18
        Me.GetGroup9Panel().Visible = False
        '
        'Group9List
        '
        Me.GetGroup9List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup9Column1(), Me.GetGroup9Column2()})
        Me.GetGroup9List().FullRowSelect = True
        Me.GetGroup9List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup9List().HideSelection = False
        Me.GetGroup9List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup9List().MultiSelect = False
        Me.GetGroup9List().Name = StringResolver.Decode(-2072543460)
        Me.GetGroup9List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup9List().TabIndex = 0
        Me.GetGroup9List().UseCompatibleStateImageBehavior = False
        Me.GetGroup9List().View = System.Windows.Forms.View.Details
        '
        'Group9Column1
        '
        Me.GetGroup9Column1().Width = 250
        '
        'Group9Column2
        '
        Me.GetGroup9Column2().Width = 150
        '
        'Group9Button1
        '
        Me.GetGroup9Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup9Button1().Location = New System.Drawing.Point(445, 97)
        Me.GetGroup9Button1().Name = StringResolver.Decode(-2072543481)
        Me.GetGroup9Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup9Button1().TabIndex = 4
        Me.GetGroup9Button1().UseVisualStyleBackColor = False
        '
        'Group9Button2
        '
        Me.GetGroup9Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup9Button2().Location = New System.Drawing.Point(445, 73)
        Me.GetGroup9Button2().Name = StringResolver.Decode(-2072543383)
        Me.GetGroup9Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup9Button2().TabIndex = 3
        Me.GetGroup9Button2().UseVisualStyleBackColor = False
        '
        'Group9Button3
        '
        Me.GetGroup9Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup9Button3().Location = New System.Drawing.Point(445, 46)
        Me.GetGroup9Button3().Name = StringResolver.Decode(-2072611013)
        Me.GetGroup9Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup9Button3().TabIndex = 2
        Me.GetGroup9Button3().UseVisualStyleBackColor = False
        '
        'Group9Button4
        '
        Me.GetGroup9Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup9Button4().Location = New System.Drawing.Point(445, 24)
        Me.GetGroup9Button4().Name = StringResolver.Decode(-2072611028)
        Me.GetGroup9Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup9Button4().TabIndex = 1
        Me.GetGroup9Button4().UseVisualStyleBackColor = False
        '
        'Group9Label
        '
        Me.GetGroup9Label().AutoSize = True
        Me.GetGroup9Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup9Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup9Label().Name = StringResolver.Decode(-2072543397)
        Me.GetGroup9Label().Size = New System.Drawing.Size(144, 16)
        Me.GetGroup9Label().TabIndex = 1
        Me.GetGroup9Label().Text = StringResolver.Decode(-2072543412)
        '
        'Group10Panel
        '
        Me.GetGroup10Panel().AutoSize = True
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10TextBox())
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10Caption())
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10List())
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10Button1())
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10Button2())
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10Button3())
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10Button4())
        Me.GetGroup10Panel().Controls.Add(Me.GetGroup10Label())
        Me.GetGroup10Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup10Panel().Location = New System.Drawing.Point(0, 1526)
        Me.GetGroup10Panel().Name = StringResolver.Decode(-2072543306)
        Me.GetGroup10Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup10Panel().Size = New System.Drawing.Size(772, 161)
        Me.GetGroup10Panel().TabIndex = 17
        Me.GetGroup10Panel().Visible = False
        '
        'Group10TextBox
        '
        Me.GetGroup10TextBox().Location = New System.Drawing.Point(174, 29)
        Me.GetGroup10TextBox().Name = StringResolver.Decode(-2072609614)
        Me.GetGroup10TextBox().Size = New System.Drawing.Size(52, 20)
        Me.GetGroup10TextBox().TabIndex = 0
        Me.GetGroup10TextBox().Tag = StringResolver.Decode(-2072543333)
        '
        'Group10Caption
        '
        Me.GetGroup10Caption().Location = New System.Drawing.Point(8, 32)
        Me.GetGroup10Caption().Name = StringResolver.Decode(-2072608979)
        Me.GetGroup10Caption().Size = New System.Drawing.Size(160, 15)
        Me.GetGroup10Caption().TabIndex = 5
        Me.GetGroup10Caption().Text = StringResolver.Decode(-2072635537)
        Me.GetGroup10Caption().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Group10List
        '
        Me.GetGroup10List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup10Column1(), Me.GetGroup10Column2()})
        Me.GetGroup10List().FullRowSelect = True
        Me.GetGroup10List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup10List().HideSelection = False
        Me.GetGroup10List().Location = New System.Drawing.Point(9, 57)
        Me.GetGroup10List().MultiSelect = False
        Me.GetGroup10List().Name = StringResolver.Decode(-2072543349)
        Me.GetGroup10List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup10List().TabIndex = 1
        Me.GetGroup10List().UseCompatibleStateImageBehavior = False
        Me.GetGroup10List().View = System.Windows.Forms.View.Details
        '
        'Group10Column1
        '
        Me.GetGroup10Column1().Width = 250
        '
        'Group10Column2
        '
        Me.GetGroup10Column2().Width = 150
        '
        'Group10Button1
        '
        Me.GetGroup10Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup10Button1().Location = New System.Drawing.Point(445, 130)
        Me.GetGroup10Button1().Name = StringResolver.Decode(-2072611598)
        Me.GetGroup10Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup10Button1().TabIndex = 5
        Me.GetGroup10Button1().UseVisualStyleBackColor = False
        '
        'Group10Button2
        '
        Me.GetGroup10Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup10Button2().Location = New System.Drawing.Point(445, 106)
        Me.GetGroup10Button2().Name = StringResolver.Decode(-2072611612)
        Me.GetGroup10Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup10Button2().TabIndex = 4
        Me.GetGroup10Button2().UseVisualStyleBackColor = False
        '
        'Group10Button3
        '
        Me.GetGroup10Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup10Button3().Location = New System.Drawing.Point(445, 79)
        Me.GetGroup10Button3().Name = StringResolver.Decode(-2072611626)
        Me.GetGroup10Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup10Button3().TabIndex = 3
        Me.GetGroup10Button3().UseVisualStyleBackColor = False
        '
        'Group10Button4
        '
        Me.GetGroup10Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup10Button4().Location = New System.Drawing.Point(445, 57)
        Me.GetGroup10Button4().Name = StringResolver.Decode(-2072610920)
        Me.GetGroup10Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup10Button4().TabIndex = 2
        Me.GetGroup10Button4().UseVisualStyleBackColor = False
        '
        'Group10Label
        '
        Me.GetGroup10Label().AutoSize = True
        Me.GetGroup10Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup10Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup10Label().Name = StringResolver.Decode(-2072543242)
        Me.GetGroup10Label().Size = New System.Drawing.Size(179, 16)
        Me.GetGroup10Label().TabIndex = 1
        Me.GetGroup10Label().Text = StringResolver.Decode(-2072543269)
        '
        'Group11Panel
        '
        Me.GetGroup11Panel().AutoSize = True
        Me.GetGroup11Panel().Controls.Add(Me.GetGroup11List())
        Me.GetGroup11Panel().Controls.Add(Me.GetGroup11Button1())
        Me.GetGroup11Panel().Controls.Add(Me.GetGroup11Button2())
        Me.GetGroup11Panel().Controls.Add(Me.GetGroup11Button3())
        Me.GetGroup11Panel().Controls.Add(Me.GetGroup11Button4())
        Me.GetGroup11Panel().Controls.Add(Me.GetGroup11Button5())
        Me.GetGroup11Panel().Controls.Add(Me.GetGroup11Label())
        Me.GetGroup11Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup11Panel().Location = New System.Drawing.Point(0, 1398)
        Me.GetGroup11Panel().Name = StringResolver.Decode(-2072543687)
        Me.GetGroup11Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup11Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup11Panel().TabIndex = 16
        Me.GetGroup11Panel().Visible = False
        '
        'Group11List
        '
        Me.GetGroup11List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup11Column1(), Me.GetGroup11Column2()})
        Me.GetGroup11List().FullRowSelect = True
        Me.GetGroup11List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup11List().HideSelection = False
        Me.GetGroup11List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup11List().MultiSelect = False
        Me.GetGroup11List().Name = StringResolver.Decode(-2072543699)
        Me.GetGroup11List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup11List().TabIndex = 0
        Me.GetGroup11List().UseCompatibleStateImageBehavior = False
        Me.GetGroup11List().View = System.Windows.Forms.View.Details
        '
        'Group11Column1
        '
        Me.GetGroup11Column1().Width = 250
        '
        'Group11Column2
        '
        Me.GetGroup11Column2().Width = 150
        '
        'Group11Button1
        '
        Me.GetGroup11Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup11Button1().Location = New System.Drawing.Point(445, 97)
        Me.GetGroup11Button1().Name = StringResolver.Decode(-2072543736)
        Me.GetGroup11Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup11Button1().TabIndex = 5
        Me.GetGroup11Button1().UseVisualStyleBackColor = False
        '
        'Group11Button2
        '
        Me.GetGroup11Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup11Button2().Location = New System.Drawing.Point(444, 46)
        Me.GetGroup11Button2().Name = StringResolver.Decode(-2072543622)
        Me.GetGroup11Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup11Button2().TabIndex = 3
        Me.GetGroup11Button2().UseVisualStyleBackColor = False
        '
        'Group11Button3
        '
        Me.GetGroup11Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup11Button3().Location = New System.Drawing.Point(445, 73)
        Me.GetGroup11Button3().Name = StringResolver.Decode(-2072543633)
        Me.GetGroup11Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup11Button3().TabIndex = 4
        Me.GetGroup11Button3().UseVisualStyleBackColor = False
        '
        'Group11Button4
        '
        Me.GetGroup11Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup11Button4().Location = New System.Drawing.Point(477, 24)
        Me.GetGroup11Button4().Name = StringResolver.Decode(-2072543663)
        Me.GetGroup11Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup11Button4().TabIndex = 2
        Me.GetGroup11Button4().UseVisualStyleBackColor = False
        '
        'Group11Button5
        '
        Me.GetGroup11Button5().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup11Button5().Location = New System.Drawing.Point(444, 24)
        Me.GetGroup11Button5().Name = StringResolver.Decode(-2072612775)
        Me.GetGroup11Button5().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup11Button5().TabIndex = 1
        Me.GetGroup11Button5().UseVisualStyleBackColor = False
        '
        'Group11Label
        '
        Me.GetGroup11Label().AutoSize = True
        Me.GetGroup11Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup11Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup11Label().Name = StringResolver.Decode(-2072543673)
        Me.GetGroup11Label().Size = New System.Drawing.Size(201, 16)
        Me.GetGroup11Label().TabIndex = 1
        Me.GetGroup11Label().Text = StringResolver.Decode(-2072543573)
        '
        'Group12Panel
        '
        Me.GetGroup12Panel().AutoSize = True
        Me.GetGroup12Panel().Controls.Add(Me.GetGroup12List())
        Me.GetGroup12Panel().Controls.Add(Me.GetGroup12Button1())
        Me.GetGroup12Panel().Controls.Add(Me.GetGroup12Button2())
        Me.GetGroup12Panel().Controls.Add(Me.GetGroup12Label())
        Me.GetGroup12Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup12Panel().Location = New System.Drawing.Point(0, 1270)
        Me.GetGroup12Panel().Name = StringResolver.Decode(-2072543604)
        Me.GetGroup12Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup12Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup12Panel().TabIndex = 15
        Me.GetGroup12Panel().Visible = False
        '
        'Group12List
        '
        Me.GetGroup12List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup12Column1(), Me.GetGroup12Column2()})
        Me.GetGroup12List().FullRowSelect = True
        Me.GetGroup12List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup12List().HideSelection = False
        Me.GetGroup12List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup12List().MultiSelect = False
        Me.GetGroup12List().Name = StringResolver.Decode(-2072543504)
        Me.GetGroup12List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup12List().TabIndex = 0
        Me.GetGroup12List().UseCompatibleStateImageBehavior = False
        Me.GetGroup12List().View = System.Windows.Forms.View.Details
        '
        'Group12Column1
        '
        Me.GetGroup12Column1().Width = 250
        '
        'Group12Column2
        '
        Me.GetGroup12Column2().Width = 150
        '
        'Group12Button1
        '
        Me.GetGroup12Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup12Button1().Location = New System.Drawing.Point(444, 46)
        Me.GetGroup12Button1().Name = StringResolver.Decode(-2072543534)
        Me.GetGroup12Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup12Button1().TabIndex = 2
        Me.GetGroup12Button1().UseVisualStyleBackColor = False
        '
        'Group12Button2
        '
        Me.GetGroup12Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup12Button2().Location = New System.Drawing.Point(444, 24)
        Me.GetGroup12Button2().Name = StringResolver.Decode(-2072612634)
        Me.GetGroup12Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup12Button2().TabIndex = 1
        Me.GetGroup12Button2().UseVisualStyleBackColor = False
        '
        'Group12Label
        '
        Me.GetGroup12Label().AutoSize = True
        Me.GetGroup12Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup12Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup12Label().Name = StringResolver.Decode(-2072543545)
        Me.GetGroup12Label().Size = New System.Drawing.Size(256, 16)
        Me.GetGroup12Label().TabIndex = 1
        Me.GetGroup12Label().Text = StringResolver.Decode(-2072544981)
        '
        'Group13Panel
        '
        Me.GetGroup13Panel().AutoSize = True
        Me.GetGroup13Panel().Controls.Add(Me.GetGroup13List())
        Me.GetGroup13Panel().Controls.Add(Me.GetGroup13Button1())
        Me.GetGroup13Panel().Controls.Add(Me.GetGroup13Button2())
        Me.GetGroup13Panel().Controls.Add(Me.GetGroup13Label())
        Me.GetGroup13Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup13Panel().Location = New System.Drawing.Point(0, 1142)
        Me.GetGroup13Panel().Name = StringResolver.Decode(-2072545022)
        Me.GetGroup13Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup13Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup13Panel().TabIndex = 14
        Me.GetGroup13Panel().Visible = False
        '
        'Group13List
        '
        Me.GetGroup13List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup13Column1(), Me.GetGroup13Column2()})
        Me.GetGroup13List().FullRowSelect = True
        Me.GetGroup13List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup13List().HideSelection = False
        Me.GetGroup13List().Location = New System.Drawing.Point(9, 24)
        Me.GetGroup13List().MultiSelect = False
        Me.GetGroup13List().Name = StringResolver.Decode(-2072544906)
        Me.GetGroup13List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup13List().TabIndex = 2
        Me.GetGroup13List().UseCompatibleStateImageBehavior = False
        Me.GetGroup13List().View = System.Windows.Forms.View.Details
        '
        'Group13Column1
        '
        Me.GetGroup13Column1().Width = 250
        '
        'Group13Column2
        '
        Me.GetGroup13Column2().Width = 150
        '
        'Group13Button1
        '
        Me.GetGroup13Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup13Button1().Location = New System.Drawing.Point(445, 46)
        Me.GetGroup13Button1().Name = StringResolver.Decode(-2072611080)
        Me.GetGroup13Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup13Button1().TabIndex = 4
        Me.GetGroup13Button1().UseVisualStyleBackColor = False
        '
        'Group13Button2
        '
        Me.GetGroup13Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup13Button2().Location = New System.Drawing.Point(445, 24)
        Me.GetGroup13Button2().Name = StringResolver.Decode(-2072611180)
        Me.GetGroup13Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup13Button2().TabIndex = 3
        Me.GetGroup13Button2().UseVisualStyleBackColor = False
        '
        'Group13Label
        '
        Me.GetGroup13Label().AutoSize = True
        Me.GetGroup13Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup13Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup13Label().Name = StringResolver.Decode(-2072544938)
        Me.GetGroup13Label().Size = New System.Drawing.Size(247, 16)
        Me.GetGroup13Label().TabIndex = 1
        Me.GetGroup13Label().Text = StringResolver.Decode(-2072544838)
        '
        'Group14Panel
        '
        Me.GetGroup14Panel().AutoSize = True
        Me.GetGroup14Panel().Controls.Add(Me.GetGroup14List())
        Me.GetGroup14Panel().Controls.Add(Me.GetGroup14Button1())
        Me.GetGroup14Panel().Controls.Add(Me.GetGroup14Button2())
        Me.GetGroup14Panel().Controls.Add(Me.GetGroup14Label())
        Me.GetGroup14Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup14Panel().Location = New System.Drawing.Point(0, 1014)
        Me.GetGroup14Panel().Name = StringResolver.Decode(-2072544877)
        Me.GetGroup14Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup14Panel().Size = New System.Drawing.Size(772, 128)
        Me.GetGroup14Panel().TabIndex = 13
        Me.GetGroup14Panel().Visible = False
        '
        'Group14List
        '
        Me.GetGroup14List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup14Column1(), Me.GetGroup14Column2()})
        Me.GetGroup14List().FullRowSelect = True
        Me.GetGroup14List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup14List().HideSelection = False
        Me.GetGroup14List().Location = New System.Drawing.Point(10, 24)
        Me.GetGroup14List().MultiSelect = False
        Me.GetGroup14List().Name = StringResolver.Decode(-2072544892)
        Me.GetGroup14List().Size = New System.Drawing.Size(430, 96)
        Me.GetGroup14List().TabIndex = 2
        Me.GetGroup14List().UseCompatibleStateImageBehavior = False
        Me.GetGroup14List().View = System.Windows.Forms.View.Details
        '
        'Group14Column1
        '
        Me.GetGroup14Column1().Width = 250
        '
        'Group14Column2
        '
        Me.GetGroup14Column2().Width = 150
        '
        'Group14Button1
        '
        Me.GetGroup14Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup14Button1().Location = New System.Drawing.Point(444, 46)
        Me.GetGroup14Button1().Name = StringResolver.Decode(-2072624385)
        Me.GetGroup14Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup14Button1().TabIndex = 4
        Me.GetGroup14Button1().UseVisualStyleBackColor = False
        '
        'Group14Button2
        '
        Me.GetGroup14Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup14Button2().Location = New System.Drawing.Point(444, 24)
        Me.GetGroup14Button2().Name = StringResolver.Decode(-2072624427)
        Me.GetGroup14Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup14Button2().TabIndex = 3
        Me.GetGroup14Button2().UseVisualStyleBackColor = False
        '
        'Group14Label
        '
        Me.GetGroup14Label().AutoSize = True
        Me.GetGroup14Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup14Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup14Label().Name = StringResolver.Decode(-2072628085)
        Me.GetGroup14Label().Size = New System.Drawing.Size(363, 16)
        Me.GetGroup14Label().TabIndex = 1
        Me.GetGroup14Label().Text = StringResolver.Decode(-2072544798)
        '
        'ButtonPanel
        '
        Me.GetButtonPanel().AutoSize = True
        Me.GetButtonPanel().Controls.Add(Me.GetFieldList())
        Me.GetButtonPanel().Controls.Add(Me.GetPrintButton())
        Me.GetButtonPanel().Controls.Add(Me.GetRefreshButton())
        Me.GetButtonPanel().Controls.Add(Me.GetHintLabel())
        Me.GetButtonPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetButtonPanel().Location = New System.Drawing.Point(0, 886)
        Me.GetButtonPanel().Name = StringResolver.Decode(-2072545235)
        Me.GetButtonPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetButtonPanel().Size = New System.Drawing.Size(772, 128)
        Me.GetButtonPanel().TabIndex = 12
        Me.GetButtonPanel().Visible = False
        '
        'FieldList
        '
        Me.GetFieldList().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetNameColumn(), Me.GetValueColumn()})
        Me.GetFieldList().FullRowSelect = True
        Me.GetFieldList().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetFieldList().HideSelection = False
        Me.GetFieldList().Location = New System.Drawing.Point(10, 24)
        Me.GetFieldList().MultiSelect = False
        Me.GetFieldList().Name = StringResolver.Decode(-2072545263)
        Me.GetFieldList().Size = New System.Drawing.Size(430, 96)
        Me.GetFieldList().TabIndex = 2
        Me.GetFieldList().UseCompatibleStateImageBehavior = False
        Me.GetFieldList().View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.GetNameColumn().Width = 250
        '
        'ValueColumn
        '
        Me.GetValueColumn().Width = 150
        '
        'PrintButton
        '
        Me.GetPrintButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetPrintButton().Location = New System.Drawing.Point(444, 46)
        Me.GetPrintButton().Name = StringResolver.Decode(-2072545163)
        Me.GetPrintButton().Size = New System.Drawing.Size(27, 23)
        Me.GetPrintButton().TabIndex = 4
        Me.GetPrintButton().UseVisualStyleBackColor = False
        '
        'RefreshButton
        '
        Me.GetRefreshButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetRefreshButton().Location = New System.Drawing.Point(444, 24)
        Me.GetRefreshButton().Name = StringResolver.Decode(-2072545178)
        Me.GetRefreshButton().Size = New System.Drawing.Size(27, 23)
        Me.GetRefreshButton().TabIndex = 3
        Me.GetRefreshButton().UseVisualStyleBackColor = False
        '
        'HintLabel
        '
        Me.GetHintLabel().AutoSize = True
        Me.GetHintLabel().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetHintLabel().Location = New System.Drawing.Point(6, 5)
        Me.GetHintLabel().Name = StringResolver.Decode(-2072545206)
        Me.GetHintLabel().Size = New System.Drawing.Size(347, 16)
        Me.GetHintLabel().TabIndex = 1
        Me.GetHintLabel().Text = StringResolver.Decode(-2072545090)
        '
        'Group15Panel
        '
        Me.GetGroup15Panel().AutoSize = True
        Me.GetGroup15Panel().Controls.Add(Me.GetHeaderPanel())
        Me.GetGroup15Panel().Controls.Add(Me.GetFooterPanel())
        Me.GetGroup15Panel().Controls.Add(Me.GetGroup15Label())
        Me.GetGroup15Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup15Panel().Location = New System.Drawing.Point(0, 745)
        Me.GetGroup15Panel().Name = StringResolver.Decode(-2072545148)
        Me.GetGroup15Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup15Panel().Size = New System.Drawing.Size(772, 141)
        Me.GetGroup15Panel().TabIndex = 11
        Me.GetGroup15Panel().Visible = False
        '
        'HeaderPanel
        '
        Me.GetHeaderPanel().AutoSize = True
        Me.GetHeaderPanel().Controls.Add(Me.GetHeaderCheck1())
        Me.GetHeaderPanel().Controls.Add(Me.GetEnabledCheck())
        Me.GetHeaderPanel().Controls.Add(Me.GetHeaderCheck3())
        Me.GetHeaderPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetHeaderPanel().Location = New System.Drawing.Point(5, 67)
        Me.GetHeaderPanel().Name = StringResolver.Decode(-2072545047)
        Me.GetHeaderPanel().Size = New System.Drawing.Size(762, 69)
        Me.GetHeaderPanel().TabIndex = 1
        Me.GetHeaderPanel().Visible = False
        '
        'HeaderCheck1
        '
        Me.GetHeaderCheck1().AutoSize = True
        Me.GetHeaderCheck1().Location = New System.Drawing.Point(3, 26)
        Me.GetHeaderCheck1().Name = StringResolver.Decode(-2072545064)
        Me.GetHeaderCheck1().Size = New System.Drawing.Size(103, 17)
        Me.GetHeaderCheck1().TabIndex = 1
        Me.GetHeaderCheck1().Tag = StringResolver.Decode(-2072545074)
        Me.GetHeaderCheck1().Text = StringResolver.Decode(-2072544450)
        Me.GetHeaderCheck1().UseVisualStyleBackColor = True
        '
        'EnabledCheck
        '
        Me.GetEnabledCheck().AutoSize = True
        Me.GetEnabledCheck().Location = New System.Drawing.Point(3, 3)
        Me.GetEnabledCheck().Name = StringResolver.Decode(-2072544476)
        Me.GetEnabledCheck().Size = New System.Drawing.Size(269, 17)
        Me.GetEnabledCheck().TabIndex = 0
        Me.GetEnabledCheck().Tag = StringResolver.Decode(-2072544502)
        Me.GetEnabledCheck().Text = StringResolver.Decode(-2072544390)
        Me.GetEnabledCheck().UseVisualStyleBackColor = True
        '
        'HeaderCheck3
        '
        Me.GetHeaderCheck3().AutoSize = True
        Me.GetHeaderCheck3().Location = New System.Drawing.Point(3, 49)
        Me.GetHeaderCheck3().Name = StringResolver.Decode(-2072544443)
        Me.GetHeaderCheck3().Size = New System.Drawing.Size(144, 17)
        Me.GetHeaderCheck3().TabIndex = 2
        Me.GetHeaderCheck3().Tag = StringResolver.Decode(-2072544341)
        Me.GetHeaderCheck3().Text = StringResolver.Decode(-2072544357)
        Me.GetHeaderCheck3().UseVisualStyleBackColor = True
        '
        'FooterPanel
        '
        Me.GetFooterPanel().AutoSize = True
        Me.GetFooterPanel().Controls.Add(Me.GetFooterCheck1())
        Me.GetFooterPanel().Controls.Add(Me.GetFooterCheck2())
        Me.GetFooterPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetFooterPanel().Location = New System.Drawing.Point(5, 21)
        Me.GetFooterPanel().Name = StringResolver.Decode(-2072544264)
        Me.GetFooterPanel().Size = New System.Drawing.Size(762, 46)
        Me.GetFooterPanel().TabIndex = 0
        Me.GetFooterPanel().Visible = False
        '
        'FooterCheck1
        '
        Me.GetFooterCheck1().AutoSize = True
        Me.GetFooterCheck1().Location = New System.Drawing.Point(4, 3)
        Me.GetFooterCheck1().Name = StringResolver.Decode(-2072544280)
        Me.GetFooterCheck1().Size = New System.Drawing.Size(173, 17)
        Me.GetFooterCheck1().TabIndex = 0
        Me.GetFooterCheck1().Tag = StringResolver.Decode(-2072544290)
        Me.GetFooterCheck1().Text = StringResolver.Decode(-2072544306)
        Me.GetFooterCheck1().UseVisualStyleBackColor = True
        '
        'FooterCheck2
        '
        Me.GetFooterCheck2().AutoSize = True
        Me.GetFooterCheck2().Location = New System.Drawing.Point(4, 26)
        Me.GetFooterCheck2().Name = StringResolver.Decode(-2072544732)
        Me.GetFooterCheck2().Size = New System.Drawing.Size(156, 17)
        Me.GetFooterCheck2().TabIndex = 1
        Me.GetFooterCheck2().Tag = StringResolver.Decode(-2072544758)
        Me.GetFooterCheck2().Text = StringResolver.Decode(-2072544646)
        Me.GetFooterCheck2().UseVisualStyleBackColor = True
        '
        'Group15Label
        '
        Me.GetGroup15Label().AutoSize = True
        Me.GetGroup15Label().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup15Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup15Label().Location = New System.Drawing.Point(5, 5)
        Me.GetGroup15Label().Name = StringResolver.Decode(-2072544673)
        Me.GetGroup15Label().Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.GetGroup15Label().Size = New System.Drawing.Size(121, 16)
        Me.GetGroup15Label().TabIndex = 1
        Me.GetGroup15Label().Text = StringResolver.Decode(-2072544704)
        '
        'ToolbarPanel
        '
        Me.GetToolbarPanel().Controls.Add(Me.GetDetailPanel())
        Me.GetToolbarPanel().Controls.Add(Me.GetSummaryPanel())
        Me.GetToolbarPanel().Controls.Add(Me.GetCountLabel())
        Me.GetToolbarPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetToolbarPanel().Location = New System.Drawing.Point(0, 581)
        Me.GetToolbarPanel().Name = StringResolver.Decode(-2072544585)
        Me.GetToolbarPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetToolbarPanel().Size = New System.Drawing.Size(772, 164)
        Me.GetToolbarPanel().TabIndex = 10
        Me.GetToolbarPanel().Visible = False
        '
        'DetailPanel
        '
        Me.GetDetailPanel().Controls.Add(Me.GetContentPanel())
        Me.GetDetailPanel().Controls.Add(Me.GetSaveButton())
        Me.GetDetailPanel().Controls.Add(Me.GetCancelButton())
        Me.GetDetailPanel().Controls.Add(Me.GetAddButton())
        Me.GetDetailPanel().Controls.Add(Me.GetRemoveButton())
        Me.GetDetailPanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetDetailPanel().Location = New System.Drawing.Point(166, 23)
        Me.GetDetailPanel().Name = StringResolver.Decode(-2072544613)
        Me.GetDetailPanel().Size = New System.Drawing.Size(601, 136)
        Me.GetDetailPanel().TabIndex = 1
        '
        'ContentPanel
        '
        Me.GetContentPanel().Controls.Add(Me.GetPendingCapture())
        Me.GetContentPanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetContentPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetContentPanel().Name = StringResolver.Decode(-2072544630)
        Me.GetContentPanel().Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.GetContentPanel().Size = New System.Drawing.Size(549, 136)
        Me.GetContentPanel().TabIndex = 0
        '
        'PendingCapture
        '
        Me.GetPendingCapture().BackColor = System.Drawing.SystemColors.Control
        Me.GetPendingCapture().Bloqueado = False
        Me.GetPendingCapture().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPendingCapture().ColorFondo = System.Drawing.Color.Empty
        Me.GetPendingCapture().ColorTitulo = System.Drawing.Color.Empty
        Me.GetPendingCapture().ColumnaSeleccionada = 0
        Me.GetPendingCapture().Dibujar = False
        Me.GetPendingCapture().LineaSeleccionada = 0
        Me.GetPendingCapture().Location = New System.Drawing.Point(3, 3)
        Me.GetPendingCapture().Margin = New System.Windows.Forms.Padding(0)
        Me.GetPendingCapture().Name = StringResolver.Decode(-2072544524)
        Me.GetPendingCapture().NombreColumnaSeleccionada = String.Empty
        Me.GetPendingCapture().Size = New System.Drawing.Size(540, 129)
        Me.GetPendingCapture().TabIndex = 6
        '
        'SaveButton
        '
        Me.GetSaveButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetSaveButton().Location = New System.Drawing.Point(555, 25)
        Me.GetSaveButton().Name = StringResolver.Decode(-2072544561)
        Me.GetSaveButton().Size = New System.Drawing.Size(27, 23)
        Me.GetSaveButton().TabIndex = 2
        Me.GetSaveButton().UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.GetCancelButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetCancelButton().Location = New System.Drawing.Point(555, 83)
        Me.GetCancelButton().Name = StringResolver.Decode(-2072546000)
        Me.GetCancelButton().Size = New System.Drawing.Size(27, 23)
        Me.GetCancelButton().TabIndex = 3
        Me.GetCancelButton().UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.GetAddButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetAddButton().Location = New System.Drawing.Point(555, 3)
        Me.GetAddButton().Name = StringResolver.Decode(-2072546014)
        Me.GetAddButton().Size = New System.Drawing.Size(27, 23)
        Me.GetAddButton().TabIndex = 1
        Me.GetAddButton().UseVisualStyleBackColor = False
        '
        'RemoveButton
        '
        Me.GetRemoveButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetRemoveButton().Location = New System.Drawing.Point(555, 107)
        Me.GetRemoveButton().Name = StringResolver.Decode(-2072546026)
        Me.GetRemoveButton().Size = New System.Drawing.Size(27, 23)
        Me.GetRemoveButton().TabIndex = 4
        Me.GetRemoveButton().UseVisualStyleBackColor = False
        '
        'SummaryPanel
        '
        Me.GetSummaryPanel().Controls.Add(Me.GetRecordGrid())
        Me.GetSummaryPanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetSummaryPanel().Location = New System.Drawing.Point(5, 23)
        Me.GetSummaryPanel().Name = StringResolver.Decode(-2072545928)
        Me.GetSummaryPanel().Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.GetSummaryPanel().Size = New System.Drawing.Size(161, 136)
        Me.GetSummaryPanel().TabIndex = 0
        '
        'RecordGrid
        '
        Me.GetRecordGrid().AllowUserToAddRows = False
        Me.GetRecordGrid().AllowUserToDeleteRows = False
        Me.GetRecordGrid().AllowUserToResizeRows = False
        Me.GetRecordGrid().BackgroundColor = System.Drawing.Color.White
        Me.GetRecordGrid().BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GetRecordGrid().CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.GetRecordGrid().ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GetRecordGrid().ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GetRecordGrid().ColumnHeadersHeight = 33
        Me.GetRecordGrid().ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GetRecordGrid().ColumnHeadersVisible = False
        Me.GetRecordGrid().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetRecordGrid().EnableHeadersVisualStyles = False
        Me.GetRecordGrid().Location = New System.Drawing.Point(0, 0)
        Me.GetRecordGrid().Margin = New System.Windows.Forms.Padding(10)
        Me.GetRecordGrid().MultiSelect = False
        Me.GetRecordGrid().Name = StringResolver.Decode(-2072545938)
        Me.GetRecordGrid().RowHeadersVisible = False
        Me.GetRecordGrid().RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringResolver.Decode(-2072617959), 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        Me.GetRecordGrid().RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GetRecordGrid().RowTemplate.Height = 20
        Me.GetRecordGrid().SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GetRecordGrid().ShowCellToolTips = False
        Me.GetRecordGrid().ShowEditingIcon = False
        Me.GetRecordGrid().Size = New System.Drawing.Size(158, 136)
        Me.GetRecordGrid().StandardTab = True
        Me.GetRecordGrid().TabIndex = 0
        '
        'CountLabel
        '
        Me.GetCountLabel().AutoSize = True
        Me.GetCountLabel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetCountLabel().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetCountLabel().Location = New System.Drawing.Point(5, 5)
        Me.GetCountLabel().Name = StringResolver.Decode(-2072545967)
        Me.GetCountLabel().Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.GetCountLabel().Size = New System.Drawing.Size(286, 18)
        Me.GetCountLabel().TabIndex = 14
        Me.GetCountLabel().Text = StringResolver.Decode(-2072545979)
        '
        'Group16Panel
        '
        Me.GetGroup16Panel().AutoSize = True
        Me.GetGroup16Panel().Controls.Add(Me.GetDateLabel())
        Me.GetGroup16Panel().Controls.Add(Me.GetActiveCapture())
        Me.GetGroup16Panel().Controls.Add(Me.GetGroup16Button1())
        Me.GetGroup16Panel().Controls.Add(Me.GetGroup16Button2())
        Me.GetGroup16Panel().Controls.Add(Me.GetGroup16Button3())
        Me.GetGroup16Panel().Controls.Add(Me.GetGroup16Label())
        Me.GetGroup16Panel().Controls.Add(Me.GetGroup16Button4())
        Me.GetGroup16Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup16Panel().Location = New System.Drawing.Point(0, 417)
        Me.GetGroup16Panel().Name = StringResolver.Decode(-2072594335)
        Me.GetGroup16Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup16Panel().Size = New System.Drawing.Size(772, 164)
        Me.GetGroup16Panel().TabIndex = 9
        Me.GetGroup16Panel().Visible = False
        '
        'DateLabel
        '
        Me.GetDateLabel().Location = New System.Drawing.Point(585, 25)
        Me.GetDateLabel().Name = StringResolver.Decode(-2072545903)
        Me.GetDateLabel().Size = New System.Drawing.Size(141, 134)
        Me.GetDateLabel().TabIndex = 6
        Me.GetDateLabel().Text = StringResolver.Decode(-2072545797)
        Me.GetDateLabel().Visible = False
        '
        'ActiveCapture
        '
        Me.GetActiveCapture().BackColor = System.Drawing.SystemColors.Control
        Me.GetActiveCapture().Bloqueado = False
        Me.GetActiveCapture().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetActiveCapture().ColorFondo = System.Drawing.Color.Empty
        Me.GetActiveCapture().ColorTitulo = System.Drawing.Color.Empty
        Me.GetActiveCapture().ColumnaSeleccionada = 0
        Me.GetActiveCapture().Dibujar = False
        Me.GetActiveCapture().LineaSeleccionada = 0
        Me.GetActiveCapture().Location = New System.Drawing.Point(9, 25)
        Me.GetActiveCapture().Margin = New System.Windows.Forms.Padding(0)
        Me.GetActiveCapture().Name = StringResolver.Decode(-2072546232)
        Me.GetActiveCapture().NombreColumnaSeleccionada = String.Empty
        Me.GetActiveCapture().Size = New System.Drawing.Size(540, 129)
        Me.GetActiveCapture().TabIndex = 5
        '
        'Group16Button1
        '
        Me.GetGroup16Button1().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup16Button1().Location = New System.Drawing.Point(552, 47)
        Me.GetGroup16Button1().Name = StringResolver.Decode(-2072608891)
        Me.GetGroup16Button1().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup16Button1().TabIndex = 2
        Me.GetGroup16Button1().UseVisualStyleBackColor = False
        '
        'Group16Button2
        '
        Me.GetGroup16Button2().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup16Button2().Location = New System.Drawing.Point(552, 25)
        Me.GetGroup16Button2().Name = StringResolver.Decode(-2072608955)
        Me.GetGroup16Button2().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup16Button2().TabIndex = 1
        Me.GetGroup16Button2().UseVisualStyleBackColor = False
        '
        'Group16Button3
        '
        Me.GetGroup16Button3().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup16Button3().Location = New System.Drawing.Point(552, 131)
        Me.GetGroup16Button3().Name = StringResolver.Decode(-2072624384)
        Me.GetGroup16Button3().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup16Button3().TabIndex = 4
        Me.GetGroup16Button3().UseVisualStyleBackColor = False
        '
        'Group16Label
        '
        Me.GetGroup16Label().AutoSize = True
        Me.GetGroup16Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup16Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup16Label().Name = StringResolver.Decode(-2072625868)
        Me.GetGroup16Label().Size = New System.Drawing.Size(286, 16)
        Me.GetGroup16Label().TabIndex = 1
        Me.GetGroup16Label().Text = StringResolver.Decode(-2072545979)
        '
        'Group16Button4
        '
        Me.GetGroup16Button4().BackColor = System.Drawing.SystemColors.Control
        Me.GetGroup16Button4().Location = New System.Drawing.Point(552, 107)
        Me.GetGroup16Button4().Name = StringResolver.Decode(-2072624270)
        Me.GetGroup16Button4().Size = New System.Drawing.Size(27, 23)
        Me.GetGroup16Button4().TabIndex = 3
        Me.GetGroup16Button4().UseVisualStyleBackColor = False
        '
        'Group17Panel
        '
        Me.GetGroup17Panel().AutoSize = True
        Me.GetGroup17Panel().Controls.Add(Me.GetGroup17List())
        Me.GetGroup17Panel().Controls.Add(Me.GetGroup17Caption())
        Me.GetGroup17Panel().Controls.Add(Me.GetGroup17Label())
        Me.GetGroup17Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup17Panel().Location = New System.Drawing.Point(0, 285)
        Me.GetGroup17Panel().Name = StringResolver.Decode(-2072593501)
        Me.GetGroup17Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup17Panel().Size = New System.Drawing.Size(772, 132)
        Me.GetGroup17Panel().TabIndex = 8
        Me.GetGroup17Panel().Visible = False
        '
        'Group17List
        '
        Me.GetGroup17List().CheckBoxes = True
        Me.GetGroup17List().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetGroup17Column()})
        Me.GetGroup17List().FullRowSelect = True
        ListViewGroup1.Header = StringResolver.Decode(-2072549389)
        ListViewGroup1.Name = StringResolver.Decode(-2072546124)
        ListViewGroup2.Header = StringResolver.Decode(-2072549414)
        ListViewGroup2.Name = StringResolver.Decode(-2072549414)
        Me.GetGroup17List().Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2})
        Me.GetGroup17List().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetGroup17List().HideSelection = False
        Me.GetGroup17List().Location = New System.Drawing.Point(174, 28)
        Me.GetGroup17List().MultiSelect = False
        Me.GetGroup17List().Name = StringResolver.Decode(-2072546141)
        Me.GetGroup17List().Size = New System.Drawing.Size(339, 96)
        Me.GetGroup17List().TabIndex = 0
        Me.GetGroup17List().UseCompatibleStateImageBehavior = False
        Me.GetGroup17List().View = System.Windows.Forms.View.Details
        '
        'Group17Column
        '
        Me.GetGroup17Column().Width = 300
        '
        'Group17Caption
        '
        Me.GetGroup17Caption().Location = New System.Drawing.Point(6, 28)
        Me.GetGroup17Caption().Name = StringResolver.Decode(-2072608917)
        Me.GetGroup17Caption().Size = New System.Drawing.Size(160, 67)
        Me.GetGroup17Caption().TabIndex = 7
        Me.GetGroup17Caption().Text = StringResolver.Decode(-2072546157)
        Me.GetGroup17Caption().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Group17Label
        '
        Me.GetGroup17Label().AutoSize = True
        Me.GetGroup17Label().Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroup17Label().Location = New System.Drawing.Point(6, 5)
        Me.GetGroup17Label().Name = StringResolver.Decode(-2072625811)
        Me.GetGroup17Label().Size = New System.Drawing.Size(493, 16)
        Me.GetGroup17Label().TabIndex = 0
        Me.GetGroup17Label().Text = StringResolver.Decode(-2072546060)
        '
        'DetailPanel2
        '
        Me.GetDetailPanel2().AutoSize = True
        Me.GetDetailPanel2().Controls.Add(Me.GetDetailLabel())
        Me.GetDetailPanel2().Controls.Add(Me.GetDetailTextBox())
        Me.GetDetailPanel2().Controls.Add(Me.GetStatusLabel())
        Me.GetDetailPanel2().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetDetailPanel2().Location = New System.Drawing.Point(0, 259)
        Me.GetDetailPanel2().Name = StringResolver.Decode(-2072545503)
        Me.GetDetailPanel2().Size = New System.Drawing.Size(772, 26)
        Me.GetDetailPanel2().TabIndex = 7
        Me.GetDetailPanel2().Visible = False
        '
        'DetailLabel
        '
        Me.GetDetailLabel().AutoSize = True
        Me.GetDetailLabel().Location = New System.Drawing.Point(232, 6)
        Me.GetDetailLabel().Name = StringResolver.Decode(-2072612440)
        Me.GetDetailLabel().Size = New System.Drawing.Size(28, 13)
        Me.GetDetailLabel().TabIndex = 11
        Me.GetDetailLabel().Text = StringResolver.Decode(-2072545515)
        '
        'DetailTextBox
        '
        Me.GetDetailTextBox().Location = New System.Drawing.Point(174, 3)
        Me.GetDetailTextBox().Name = StringResolver.Decode(-2072545522)
        Me.GetDetailTextBox().Size = New System.Drawing.Size(52, 20)
        Me.GetDetailTextBox().TabIndex = 0
        '
        'StatusLabel
        '
        Me.GetStatusLabel().Location = New System.Drawing.Point(8, 6)
        Me.GetStatusLabel().Name = StringResolver.Decode(-2072612043)
        Me.GetStatusLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetStatusLabel().TabIndex = 8
        Me.GetStatusLabel().Text = StringResolver.Decode(-2072545432)
        Me.GetStatusLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TopPanel
        '
        Me.GetTopPanel().AutoSize = True
        Me.GetTopPanel().Controls.Add(Me.GetDebugCheck())
        Me.GetTopPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetTopPanel().Location = New System.Drawing.Point(0, 226)
        Me.GetTopPanel().Name = StringResolver.Decode(-2072545458)
        Me.GetTopPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetTopPanel().Size = New System.Drawing.Size(772, 33)
        Me.GetTopPanel().TabIndex = 6
        Me.GetTopPanel().Visible = False
        '
        'DebugCheck
        '
        Me.GetDebugCheck().AutoSize = True
        Me.GetDebugCheck().Location = New System.Drawing.Point(5, 8)
        Me.GetDebugCheck().Name = StringResolver.Decode(-2072545358)
        Me.GetDebugCheck().Size = New System.Drawing.Size(433, 17)
        Me.GetDebugCheck().TabIndex = 2
        Me.GetDebugCheck().Tag = StringResolver.Decode(-2072545381)
        Me.GetDebugCheck().Text = StringResolver.Decode(-2072545397)
        Me.GetDebugCheck().UseVisualStyleBackColor = True
        '
        'BorderPanel
        '
        Me.GetBorderPanel().AutoSize = True
        Me.GetBorderPanel().Controls.Add(Me.GetAutoSaveCheck())
        Me.GetBorderPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetBorderPanel().Location = New System.Drawing.Point(0, 193)
        Me.GetBorderPanel().Name = StringResolver.Decode(-2072545741)
        Me.GetBorderPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetBorderPanel().Size = New System.Drawing.Size(772, 33)
        Me.GetBorderPanel().TabIndex = 5
        Me.GetBorderPanel().Visible = False
        '
        'AutoSaveCheck
        '
        Me.GetAutoSaveCheck().AutoSize = True
        Me.GetAutoSaveCheck().Location = New System.Drawing.Point(5, 8)
        Me.GetAutoSaveCheck().Name = StringResolver.Decode(-2072545753)
        Me.GetAutoSaveCheck().Size = New System.Drawing.Size(213, 17)
        Me.GetAutoSaveCheck().TabIndex = 2
        Me.GetAutoSaveCheck().Tag = StringResolver.Decode(-2072545780)
        Me.GetAutoSaveCheck().Text = StringResolver.Decode(-2072545668)
        Me.GetAutoSaveCheck().UseVisualStyleBackColor = True
        '
        'Group18Panel
        '
        Me.GetGroup18Panel().AutoSize = True
        Me.GetGroup18Panel().Controls.Add(Me.GetGroup18Check())
        Me.GetGroup18Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup18Panel().Location = New System.Drawing.Point(0, 160)
        Me.GetGroup18Panel().Name = StringResolver.Decode(-2072545714)
        Me.GetGroup18Panel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetGroup18Panel().Size = New System.Drawing.Size(772, 33)
        Me.GetGroup18Panel().TabIndex = 4
        Me.GetGroup18Panel().Visible = False
        '
        'Group18Check
        '
        Me.GetGroup18Check().AutoSize = True
        Me.GetGroup18Check().Location = New System.Drawing.Point(5, 8)
        Me.GetGroup18Check().Name = StringResolver.Decode(-2072545614)
        Me.GetGroup18Check().Size = New System.Drawing.Size(242, 17)
        Me.GetGroup18Check().TabIndex = 1
        Me.GetGroup18Check().Tag = StringResolver.Decode(-2072545640)
        Me.GetGroup18Check().Text = StringResolver.Decode(-2072545656)
        Me.GetGroup18Check().UseVisualStyleBackColor = True
        '
        'LeftPanel
        '
        Me.GetLeftPanel().AutoSize = True
        Me.GetLeftPanel().Controls.Add(Me.GetShowHiddenCheck())
        Me.GetLeftPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLeftPanel().Location = New System.Drawing.Point(0, 132)
        Me.GetLeftPanel().Name = StringResolver.Decode(-2072545576)
        Me.GetLeftPanel().Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.GetLeftPanel().Size = New System.Drawing.Size(772, 28)
        Me.GetLeftPanel().TabIndex = 3
        Me.GetLeftPanel().Visible = False
        '
        'ShowHiddenCheck
        '
        Me.GetShowHiddenCheck().AutoSize = True
        Me.GetShowHiddenCheck().Location = New System.Drawing.Point(5, 8)
        Me.GetShowHiddenCheck().Name = StringResolver.Decode(-2072545588)
        Me.GetShowHiddenCheck().Size = New System.Drawing.Size(241, 17)
        Me.GetShowHiddenCheck().TabIndex = 0
        Me.GetShowHiddenCheck().Tag = StringResolver.Decode(-2072547019)
        Me.GetShowHiddenCheck().Text = StringResolver.Decode(-2072547035)
        Me.GetShowHiddenCheck().UseVisualStyleBackColor = True
        '
        'FirstPanel
        '
        Me.GetFirstPanel().AutoSize = True
        Me.GetFirstPanel().Controls.Add(Me.GetConfirmCheckBox())
        Me.GetFirstPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetFirstPanel().Location = New System.Drawing.Point(0, 104)
        Me.GetFirstPanel().Name = StringResolver.Decode(-2072546958)
        Me.GetFirstPanel().Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.GetFirstPanel().Size = New System.Drawing.Size(772, 28)
        Me.GetFirstPanel().TabIndex = 2
        Me.GetFirstPanel().Visible = False
        '
        'ConfirmCheckBox
        '
        Me.GetConfirmCheckBox().AutoSize = True
        Me.GetConfirmCheckBox().Location = New System.Drawing.Point(5, 8)
        Me.GetConfirmCheckBox().Name = StringResolver.Decode(-2072546970)
        Me.GetConfirmCheckBox().Size = New System.Drawing.Size(266, 17)
        Me.GetConfirmCheckBox().TabIndex = 0
        Me.GetConfirmCheckBox().Tag = StringResolver.Decode(-2072546993)
        Me.GetConfirmCheckBox().Text = StringResolver.Decode(-2072546881)
        Me.GetConfirmCheckBox().UseVisualStyleBackColor = True
        '
        'Group19Panel
        '
        Me.GetGroup19Panel().AutoSize = True
        Me.GetGroup19Panel().Controls.Add(Me.GetConfirmCheck())
        Me.GetGroup19Panel().Controls.Add(Me.GetGroup19Check())
        Me.GetGroup19Panel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGroup19Panel().Location = New System.Drawing.Point(0, 54)
        Me.GetGroup19Panel().Name = StringResolver.Decode(-2072546938)
        Me.GetGroup19Panel().Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.GetGroup19Panel().Size = New System.Drawing.Size(772, 50)
        Me.GetGroup19Panel().TabIndex = 1
        Me.GetGroup19Panel().Visible = False
        '
        'ConfirmCheck
        '
        Me.GetConfirmCheck().AutoSize = True
        Me.GetConfirmCheck().Location = New System.Drawing.Point(5, 30)
        Me.GetConfirmCheck().Name = StringResolver.Decode(-2072546837)
        Me.GetConfirmCheck().Size = New System.Drawing.Size(272, 17)
        Me.GetConfirmCheck().TabIndex = 1
        Me.GetConfirmCheck().Tag = StringResolver.Decode(-2072546863)
        Me.GetConfirmCheck().Text = StringResolver.Decode(-2072546879)
        Me.GetConfirmCheck().UseVisualStyleBackColor = True
        Me.GetConfirmCheck().Visible = False
        '
        'Group19Check
        '
        Me.GetGroup19Check().AutoSize = True
        Me.GetGroup19Check().Location = New System.Drawing.Point(5, 8)
        Me.GetGroup19Check().Name = StringResolver.Decode(-2072547317)
        Me.GetGroup19Check().Size = New System.Drawing.Size(143, 17)
        Me.GetGroup19Check().TabIndex = 0
        Me.GetGroup19Check().Text = StringResolver.Decode(-2072547215)
        Me.GetGroup19Check().UseVisualStyleBackColor = True
        '
        'ListPanel
        '
        Me.GetListPanel().AutoSize = True
        Me.GetListPanel().Controls.Add(Me.GetSecondCatalogPicker())
        Me.GetListPanel().Controls.Add(Me.GetSecondCatalogLabel())
        Me.GetListPanel().Controls.Add(Me.GetCatalogPicker())
        Me.GetListPanel().Controls.Add(Me.GetCatalogLabel())
        Me.GetListPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetListPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetListPanel().Name = StringResolver.Decode(-2072547234)
        Me.GetListPanel().Size = New System.Drawing.Size(772, 54)
        Me.GetListPanel().TabIndex = 0
        Me.GetListPanel().Visible = False
        '
        'SecondCatalogPicker
        '
        Me.GetSecondCatalogPicker().CodigoFiscal = String.Empty
        Me.GetSecondCatalogPicker().Location = New System.Drawing.Point(191, 31)
        Me.GetSecondCatalogPicker().Name = StringResolver.Decode(-2072547262)
        Me.GetSecondCatalogPicker().Size = New System.Drawing.Size(77, 20)
        Me.GetSecondCatalogPicker().TabIndex = 1
        '
        'SecondCatalogLabel
        '
        Me.GetSecondCatalogLabel().Location = New System.Drawing.Point(25, 36)
        Me.GetSecondCatalogLabel().Name = StringResolver.Decode(-2072611723)
        Me.GetSecondCatalogLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetSecondCatalogLabel().TabIndex = 8
        Me.GetSecondCatalogLabel().Text = StringResolver.Decode(-2072547159)
        Me.GetSecondCatalogLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CatalogPicker
        '
        Me.GetCatalogPicker().CodigoFiscal = String.Empty
        Me.GetCatalogPicker().Location = New System.Drawing.Point(191, 5)
        Me.GetCatalogPicker().Name = StringResolver.Decode(-2072547185)
        Me.GetCatalogPicker().Size = New System.Drawing.Size(77, 20)
        Me.GetCatalogPicker().TabIndex = 0
        '
        'CatalogLabel
        '
        Me.GetCatalogLabel().Location = New System.Drawing.Point(25, 10)
        Me.GetCatalogLabel().Name = StringResolver.Decode(-2072608855)
        Me.GetCatalogLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetCatalogLabel().TabIndex = 8
        Me.GetCatalogLabel().Text = StringResolver.Decode(-2072629851)
        Me.GetCatalogLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CaptureForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GetOuterPanel())
        Me.Name = StringResolver.Decode(-2072547086)
        Me.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.Size = New System.Drawing.Size(829, 543)
        Me.GetOuterPanel().ResumeLayout(False)
        Me.GetScrollPanel().ResumeLayout(False)
        Me.GetScrollPanel().PerformLayout()
        Me.GetBottomPanel().ResumeLayout(False)
        Me.GetBottomPanel().PerformLayout()
        Me.GetRightPanel().ResumeLayout(False)
        Me.GetRightPanel().PerformLayout()
        Me.GetFilterPanel().ResumeLayout(False)
        Me.GetFilterPanel().PerformLayout()
        Me.GetHostPanel().ResumeLayout(False)
        Me.GetHostPanel().PerformLayout()
        Me.GetSearchPanel().ResumeLayout(False)
        Me.GetSearchPanel().PerformLayout()
        Me.GetGroup1Panel().ResumeLayout(False)
        Me.GetGroup1Panel().PerformLayout()
        Me.GetGroup2Panel().ResumeLayout(False)
        Me.GetGroup2Panel().PerformLayout()
        Me.GetGroup3Panel().ResumeLayout(False)
        Me.GetGroup3Panel().PerformLayout()
        Me.GetGroup4Panel().ResumeLayout(False)
        Me.GetGroup4Panel().PerformLayout()
        Me.GetGroup5Panel().ResumeLayout(False)
        Me.GetGroup5Panel().PerformLayout()
        Me.GetGroup6Panel().ResumeLayout(False)
        Me.GetGroup6Panel().PerformLayout()
        Me.GetGroup7Panel().ResumeLayout(False)
        Me.GetGroup7Panel().PerformLayout()
        Me.GetGroup8Panel().ResumeLayout(False)
        Me.GetGroup8Panel().PerformLayout()
        Me.GetGroup9Panel().ResumeLayout(False)
        Me.GetGroup9Panel().PerformLayout()
        Me.GetGroup10Panel().ResumeLayout(False)
        Me.GetGroup10Panel().PerformLayout()
        Me.GetGroup11Panel().ResumeLayout(False)
        Me.GetGroup11Panel().PerformLayout()
        Me.GetGroup12Panel().ResumeLayout(False)
        Me.GetGroup12Panel().PerformLayout()
        Me.GetGroup13Panel().ResumeLayout(False)
        Me.GetGroup13Panel().PerformLayout()
        Me.GetGroup14Panel().ResumeLayout(False)
        Me.GetGroup14Panel().PerformLayout()
        Me.GetButtonPanel().ResumeLayout(False)
        Me.GetButtonPanel().PerformLayout()
        Me.GetGroup15Panel().ResumeLayout(False)
        Me.GetGroup15Panel().PerformLayout()
        Me.GetHeaderPanel().ResumeLayout(False)
        Me.GetHeaderPanel().PerformLayout()
        Me.GetFooterPanel().ResumeLayout(False)
        Me.GetFooterPanel().PerformLayout()
        Me.GetToolbarPanel().ResumeLayout(False)
        Me.GetToolbarPanel().PerformLayout()
        Me.GetDetailPanel().ResumeLayout(False)
        Me.GetContentPanel().ResumeLayout(False)
        Me.GetSummaryPanel().ResumeLayout(False)
        CType(Me.GetRecordGrid(), System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetGroup16Panel().ResumeLayout(False)
        Me.GetGroup16Panel().PerformLayout()
        Me.GetGroup17Panel().ResumeLayout(False)
        Me.GetGroup17Panel().PerformLayout()
        Me.GetDetailPanel2().ResumeLayout(False)
        Me.GetDetailPanel2().PerformLayout()
        Me.GetTopPanel().ResumeLayout(False)
        Me.GetTopPanel().PerformLayout()
        Me.GetBorderPanel().ResumeLayout(False)
        Me.GetBorderPanel().PerformLayout()
        Me.GetGroup18Panel().ResumeLayout(False)
        Me.GetGroup18Panel().PerformLayout()
        Me.GetLeftPanel().ResumeLayout(False)
        Me.GetLeftPanel().PerformLayout()
        Me.GetFirstPanel().ResumeLayout(False)
        Me.GetFirstPanel().PerformLayout()
        Me.GetGroup19Panel().ResumeLayout(False)
        Me.GetGroup19Panel().PerformLayout()
        Me.GetListPanel().ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
