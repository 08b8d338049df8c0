<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alPaquete
    Inherits frm_bsProductoServicio

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DetailHostPanel = New System.Windows.Forms.Panel()
        Me.ScrollContentPanel = New System.Windows.Forms.Panel()
        Me.CostLinesGrid = New objCaptura.Captura()
        Me.BasicUnitLabel = New System.Windows.Forms.Label()
        Me.TaxRateLabel = New System.Windows.Forms.Label()
        Me.TaxRateTextBox = New System.Windows.Forms.TextBox()
        Me.SubtotalValueLabel = New System.Windows.Forms.Label()
        Me.BasicUnitValueLabel = New System.Windows.Forms.Label()
        Me.MarginLabel = New System.Windows.Forms.Label()
        Me.ValueDateButton = New System.Windows.Forms.Button()
        Me.ProfitLabel = New System.Windows.Forms.Label()
        Me.HeaderCheckBox = New System.Windows.Forms.CheckBox()
        Me.CostLabel = New System.Windows.Forms.Label()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.RequiresReviewCheckBox = New System.Windows.Forms.CheckBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.FlagLabel = New System.Windows.Forms.Label()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.UnitTypeLabel = New System.Windows.Forms.Label()
        Me.ThirdClassTextBox = New System.Windows.Forms.TextBox()
        Me.SecondClassTextBox = New System.Windows.Forms.TextBox()
        Me.CurrencyDisplay = New DrataLor.ocxMostrarMoneda()
        Me.FirstClassTextBox = New System.Windows.Forms.TextBox()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.ThirdClassLabel = New System.Windows.Forms.Label()
        Me.SecondClassLabel = New System.Windows.Forms.Label()
        Me.FirstClassLabel = New System.Windows.Forms.Label()
        Me.TaxOptionsPanel = New System.Windows.Forms.Panel()
        Me.TaxOptionsInnerPanel = New System.Windows.Forms.Panel()
        Me.TaxCheckBox = New System.Windows.Forms.CheckBox()
        Me.TaxLinesGrid = New objCaptura.Captura()
        Me.LowerScrollPanel = New System.Windows.Forms.Panel()
        Me.HeaderTopPanel = New System.Windows.Forms.Panel()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.HeaderTextBox = New System.Windows.Forms.TextBox()
        Me.SectionTitleLabel = New System.Windows.Forms.Label()
        Me.SectionTitlePanel = New System.Windows.Forms.Panel()
        Me.ChargeTitleLabel = New System.Windows.Forms.Label()
        Me.ChargeTextBox = New System.Windows.Forms.TextBox()
        Me.ChargeLabel = New System.Windows.Forms.Label()
        Me.PriceBreakdownPanel = New System.Windows.Forms.Panel()
        Me.PriceCostPanel = New ProductLinesControl()
        Me.ActionsPanel = New System.Windows.Forms.Panel()
        Me.SalePricePanel = New ProductLinesControl()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.RightContentPanel = New System.Windows.Forms.Panel()
        Me.ClassificationHostPanel = New System.Windows.Forms.Panel()
        Me.RightTopPanel = New System.Windows.Forms.Panel()
        Me.ProductTabBar = New ButtonListPanel()
        Me.DetailHostPanel.SuspendLayout()
        Me.ScrollContentPanel.SuspendLayout()
        Me.TaxOptionsPanel.SuspendLayout()
        Me.TaxOptionsInnerPanel.SuspendLayout()
        Me.LowerScrollPanel.SuspendLayout()
        Me.HeaderTopPanel.SuspendLayout()
        Me.SectionTitlePanel.SuspendLayout()
        Me.PriceBreakdownPanel.SuspendLayout()
        Me.ActionsPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.RightContentPanel.SuspendLayout()
        Me.RightTopPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailHostPanel
        '
        Me.DetailHostPanel.BackColor = System.Drawing.SystemColors.Control
        Me.DetailHostPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailHostPanel.Controls.Add(Me.ScrollContentPanel)
        Me.DetailHostPanel.Location = New System.Drawing.Point(19, 99)
        Me.DetailHostPanel.Name = StringDecoder.GetString(-943684543)
        Me.DetailHostPanel.Size = New System.Drawing.Size(671, 395)
        Me.DetailHostPanel.TabIndex = 9
        Me.DetailHostPanel.Visible = False
        '
        'ScrollContentPanel
        '
        Me.ScrollContentPanel.AutoScroll = True
        Me.ScrollContentPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ScrollContentPanel.Controls.Add(Me.CostLinesGrid)
        Me.ScrollContentPanel.Controls.Add(Me.BasicUnitLabel)
        Me.ScrollContentPanel.Controls.Add(Me.TaxRateLabel)
        Me.ScrollContentPanel.Controls.Add(Me.TaxRateTextBox)
        Me.ScrollContentPanel.Controls.Add(Me.SubtotalValueLabel)
        Me.ScrollContentPanel.Controls.Add(Me.BasicUnitValueLabel)
        Me.ScrollContentPanel.Controls.Add(Me.MarginLabel)
        Me.ScrollContentPanel.Controls.Add(Me.ValueDateButton)
        Me.ScrollContentPanel.Controls.Add(Me.ProfitLabel)
        Me.ScrollContentPanel.Controls.Add(Me.HeaderCheckBox)
        Me.ScrollContentPanel.Controls.Add(Me.CostLabel)
        Me.ScrollContentPanel.Controls.Add(Me.NotesTextBox)
        Me.ScrollContentPanel.Controls.Add(Me.NotesLabel)
        Me.ScrollContentPanel.Controls.Add(Me.DescriptionTextBox)
        Me.ScrollContentPanel.Controls.Add(Me.RequiresReviewCheckBox)
        Me.ScrollContentPanel.Controls.Add(Me.DescriptionLabel)
        Me.ScrollContentPanel.Controls.Add(Me.CodeTextBox)
        Me.ScrollContentPanel.Controls.Add(Me.StatusLabel)
        Me.ScrollContentPanel.Controls.Add(Me.FlagLabel)
        Me.ScrollContentPanel.Controls.Add(Me.CodeLabel)
        Me.ScrollContentPanel.Controls.Add(Me.UnitTypeLabel)
        Me.ScrollContentPanel.Controls.Add(Me.ThirdClassTextBox)
        Me.ScrollContentPanel.Controls.Add(Me.SecondClassTextBox)
        Me.ScrollContentPanel.Controls.Add(Me.CurrencyDisplay)
        Me.ScrollContentPanel.Controls.Add(Me.FirstClassTextBox)
        Me.ScrollContentPanel.Controls.Add(Me.UnitLabel)
        Me.ScrollContentPanel.Controls.Add(Me.ThirdClassLabel)
        Me.ScrollContentPanel.Controls.Add(Me.SecondClassLabel)
        Me.ScrollContentPanel.Controls.Add(Me.FirstClassLabel)
        Me.ScrollContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollContentPanel.Name = StringDecoder.GetString(-943667909)
        Me.ScrollContentPanel.Size = New System.Drawing.Size(669, 393)
        Me.ScrollContentPanel.TabIndex = 0
        '
        'CostLinesGrid
        '
        Me.CostLinesGrid.BackColor = System.Drawing.SystemColors.Control
        Me.CostLinesGrid.Bloqueado = False
        Me.CostLinesGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CostLinesGrid.ColorFondo = System.Drawing.Color.Empty
        Me.CostLinesGrid.ColorTitulo = System.Drawing.Color.Empty
        Me.CostLinesGrid.ColumnaSeleccionada = 0
        Me.CostLinesGrid.Dibujar = False
        Me.CostLinesGrid.LineaSeleccionada = 0
        Me.CostLinesGrid.Location = New System.Drawing.Point(169, 410)
        Me.CostLinesGrid.Name = StringDecoder.GetString(-943657764)
        Me.CostLinesGrid.NombreColumnaSeleccionada = ""
        Me.CostLinesGrid.Size = New System.Drawing.Size(400, 132)
        Me.CostLinesGrid.TabIndex = 13
        Me.CostLinesGrid.Visible = False
        '
        'BasicUnitLabel
        '
        Me.BasicUnitLabel.Location = New System.Drawing.Point(3, 290)
        Me.BasicUnitLabel.Name = StringDecoder.GetString(-943657760)
        Me.BasicUnitLabel.Size = New System.Drawing.Size(160, 15)
        Me.BasicUnitLabel.TabIndex = 16
        Me.BasicUnitLabel.Text = StringDecoder.GetString(-943657741)
        Me.BasicUnitLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TaxRateLabel
        '
        Me.TaxRateLabel.Location = New System.Drawing.Point(3, 263)
        Me.TaxRateLabel.Name = StringDecoder.GetString(-943657187)
        Me.TaxRateLabel.Size = New System.Drawing.Size(160, 15)
        Me.TaxRateLabel.TabIndex = 15
        Me.TaxRateLabel.Text = StringDecoder.GetString(-943655778)
        Me.TaxRateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TaxRateTextBox
        '
        Me.TaxRateTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TaxRateTextBox.Location = New System.Drawing.Point(169, 261)
        Me.TaxRateTextBox.Name = StringDecoder.GetString(-943657172)
        Me.TaxRateTextBox.Size = New System.Drawing.Size(133, 20)
        Me.TaxRateTextBox.TabIndex = 10
        Me.TaxRateTextBox.Tag = ""
        '
        'SubtotalValueLabel
        '
        Me.SubtotalValueLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtotalValueLabel.Location = New System.Drawing.Point(169, 386)
        Me.SubtotalValueLabel.Name = StringDecoder.GetString(-943657153)
        Me.SubtotalValueLabel.Size = New System.Drawing.Size(119, 13)
        Me.SubtotalValueLabel.TabIndex = 0
        Me.SubtotalValueLabel.Tag = ""
        Me.SubtotalValueLabel.Text = StringDecoder.GetString(-943657145)
        Me.SubtotalValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BasicUnitValueLabel
        '
        Me.BasicUnitValueLabel.AutoSize = True
        Me.BasicUnitValueLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BasicUnitValueLabel.Location = New System.Drawing.Point(169, 290)
        Me.BasicUnitValueLabel.Name = StringDecoder.GetString(-943657107)
        Me.BasicUnitValueLabel.Size = New System.Drawing.Size(97, 13)
        Me.BasicUnitValueLabel.TabIndex = 0
        Me.BasicUnitValueLabel.Tag = ""
        Me.BasicUnitValueLabel.Text = StringDecoder.GetString(-943657145)
        '
        'MarginLabel
        '
        Me.MarginLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarginLabel.Location = New System.Drawing.Point(169, 364)
        Me.MarginLabel.Name = StringDecoder.GetString(-943657101)
        Me.MarginLabel.Size = New System.Drawing.Size(119, 13)
        Me.MarginLabel.TabIndex = 0
        Me.MarginLabel.Tag = ""
        Me.MarginLabel.Text = StringDecoder.GetString(-943657145)
        Me.MarginLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ValueDateButton
        '
        Me.ValueDateButton.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.ValueDateButton.Location = New System.Drawing.Point(169, 233)
        Me.ValueDateButton.Name = StringDecoder.GetString(-943657082)
        Me.ValueDateButton.Size = New System.Drawing.Size(168, 22)
        Me.ValueDateButton.TabIndex = 9
        Me.ValueDateButton.UseVisualStyleBackColor = False
        '
        'ProfitLabel
        '
        Me.ProfitLabel.Location = New System.Drawing.Point(6, 386)
        Me.ProfitLabel.Name = StringDecoder.GetString(-943654643)
        Me.ProfitLabel.Size = New System.Drawing.Size(160, 15)
        Me.ProfitLabel.TabIndex = 0
        Me.ProfitLabel.Text = StringDecoder.GetString(-943657056)
        Me.ProfitLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderCheckBox
        '
        Me.HeaderCheckBox.AutoSize = True
        Me.HeaderCheckBox.Location = New System.Drawing.Point(375, 14)
        Me.HeaderCheckBox.Name = StringDecoder.GetString(-943665662)
        Me.HeaderCheckBox.Size = New System.Drawing.Size(98, 17)
        Me.HeaderCheckBox.TabIndex = 1
        Me.HeaderCheckBox.TabStop = False
        Me.HeaderCheckBox.Tag = StringDecoder.GetString(-943665620)
        Me.HeaderCheckBox.Text = StringDecoder.GetString(-943665604)
        Me.HeaderCheckBox.UseVisualStyleBackColor = True
        '
        'CostLabel
        '
        Me.CostLabel.Location = New System.Drawing.Point(6, 364)
        Me.CostLabel.Name = StringDecoder.GetString(-943657034)
        Me.CostLabel.Size = New System.Drawing.Size(160, 15)
        Me.CostLabel.TabIndex = 0
        Me.CostLabel.Text = StringDecoder.GetString(-943657145)
        Me.CostLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesTextBox
        '
        Me.NotesTextBox.AcceptsReturn = True
        Me.NotesTextBox.Location = New System.Drawing.Point(169, 64)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = StringDecoder.GetString(-943665539)
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(482, 85)
        Me.NotesTextBox.TabIndex = 5
        Me.NotesTextBox.Tag = StringDecoder.GetString(-943665509)
        '
        'NotesLabel
        '
        Me.NotesLabel.Location = New System.Drawing.Point(3, 67)
        Me.NotesLabel.Name = StringDecoder.GetString(-943665485)
        Me.NotesLabel.Size = New System.Drawing.Size(160, 15)
        Me.NotesLabel.TabIndex = 0
        Me.NotesLabel.Text = StringDecoder.GetString(-943681084)
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(169, 38)
        Me.DescriptionTextBox.Name = StringDecoder.GetString(-943665597)
        Me.DescriptionTextBox.Size = New System.Drawing.Size(482, 20)
        Me.DescriptionTextBox.TabIndex = 4
        Me.DescriptionTextBox.Tag = StringDecoder.GetString(-943665555)
        '
        'RequiresReviewCheckBox
        '
        Me.RequiresReviewCheckBox.AutoSize = True
        Me.RequiresReviewCheckBox.Location = New System.Drawing.Point(169, 339)
        Me.RequiresReviewCheckBox.Name = StringDecoder.GetString(-943656995)
        Me.RequiresReviewCheckBox.Size = New System.Drawing.Size(238, 17)
        Me.RequiresReviewCheckBox.TabIndex = 12
        Me.RequiresReviewCheckBox.Tag = StringDecoder.GetString(-943656985)
        Me.RequiresReviewCheckBox.Text = StringDecoder.GetString(-943666564)
        Me.RequiresReviewCheckBox.UseVisualStyleBackColor = True
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 41)
        Me.DescriptionLabel.Name = StringDecoder.GetString(-943669505)
        Me.DescriptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = StringDecoder.GetString(-943706398)
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(169, 12)
        Me.CodeTextBox.Name = StringDecoder.GetString(-943669537)
        Me.CodeTextBox.Size = New System.Drawing.Size(200, 20)
        Me.CodeTextBox.TabIndex = 0
        Me.CodeTextBox.Tag = StringDecoder.GetString(-943666900)
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(576, 14)
        Me.StatusLabel.Name = StringDecoder.GetString(-943665416)
        Me.StatusLabel.Size = New System.Drawing.Size(75, 13)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Tag = StringDecoder.GetString(-943666931)
        Me.StatusLabel.Text = StringDecoder.GetString(-943666915)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FlagLabel
        '
        Me.FlagLabel.Location = New System.Drawing.Point(410, 14)
        Me.FlagLabel.Name = StringDecoder.GetString(-943665470)
        Me.FlagLabel.Size = New System.Drawing.Size(160, 15)
        Me.FlagLabel.TabIndex = 0
        Me.FlagLabel.Text = StringDecoder.GetString(-943665452)
        Me.FlagLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(3, 15)
        Me.CodeLabel.Name = StringDecoder.GetString(-943669574)
        Me.CodeLabel.Size = New System.Drawing.Size(160, 15)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = StringDecoder.GetString(-943665493)
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UnitTypeLabel
        '
        Me.UnitTypeLabel.Location = New System.Drawing.Point(3, 316)
        Me.UnitTypeLabel.Name = StringDecoder.GetString(-943670398)
        Me.UnitTypeLabel.Size = New System.Drawing.Size(160, 15)
        Me.UnitTypeLabel.TabIndex = 0
        Me.UnitTypeLabel.Text = StringDecoder.GetString(-943656969)
        Me.UnitTypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ThirdClassTextBox
        '
        Me.ThirdClassTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ThirdClassTextBox.Location = New System.Drawing.Point(169, 207)
        Me.ThirdClassTextBox.Name = StringDecoder.GetString(-943657444)
        Me.ThirdClassTextBox.Size = New System.Drawing.Size(222, 20)
        Me.ThirdClassTextBox.TabIndex = 8
        Me.ThirdClassTextBox.Tag = ""
        '
        'SecondClassTextBox
        '
        Me.SecondClassTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondClassTextBox.Location = New System.Drawing.Point(169, 181)
        Me.SecondClassTextBox.Name = StringDecoder.GetString(-943657426)
        Me.SecondClassTextBox.Size = New System.Drawing.Size(222, 20)
        Me.SecondClassTextBox.TabIndex = 7
        Me.SecondClassTextBox.Tag = ""
        '
        'CurrencyDisplay
        '
        Me.CurrencyDisplay.AutoSize = True
        Me.CurrencyDisplay.BackColor = System.Drawing.SystemColors.Window
        Me.CurrencyDisplay.Location = New System.Drawing.Point(169, 313)
        Me.CurrencyDisplay.Name = StringDecoder.GetString(-943675926)
        Me.CurrencyDisplay.Size = New System.Drawing.Size(326, 20)
        Me.CurrencyDisplay.TabIndex = 11
        '
        'FirstClassTextBox
        '
        Me.FirstClassTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FirstClassTextBox.Location = New System.Drawing.Point(169, 155)
        Me.FirstClassTextBox.Name = StringDecoder.GetString(-943657424)
        Me.FirstClassTextBox.Size = New System.Drawing.Size(222, 20)
        Me.FirstClassTextBox.TabIndex = 6
        Me.FirstClassTextBox.Tag = ""
        '
        'UnitLabel
        '
        Me.UnitLabel.Location = New System.Drawing.Point(3, 238)
        Me.UnitLabel.Name = StringDecoder.GetString(-943657406)
        Me.UnitLabel.Size = New System.Drawing.Size(160, 15)
        Me.UnitLabel.TabIndex = 11
        Me.UnitLabel.Text = StringDecoder.GetString(-943657367)
        Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ThirdClassLabel
        '
        Me.ThirdClassLabel.Location = New System.Drawing.Point(3, 209)
        Me.ThirdClassLabel.Name = StringDecoder.GetString(-943657358)
        Me.ThirdClassLabel.Size = New System.Drawing.Size(160, 15)
        Me.ThirdClassLabel.TabIndex = 11
        Me.ThirdClassLabel.Text = StringDecoder.GetString(-943655771)
        Me.ThirdClassLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondClassLabel
        '
        Me.SecondClassLabel.Location = New System.Drawing.Point(3, 183)
        Me.SecondClassLabel.Name = StringDecoder.GetString(-943657340)
        Me.SecondClassLabel.Size = New System.Drawing.Size(160, 15)
        Me.SecondClassLabel.TabIndex = 12
        Me.SecondClassLabel.Text = StringDecoder.GetString(-943655718)
        Me.SecondClassLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstClassLabel
        '
        Me.FirstClassLabel.Location = New System.Drawing.Point(3, 157)
        Me.FirstClassLabel.Name = StringDecoder.GetString(-943657322)
        Me.FirstClassLabel.Size = New System.Drawing.Size(160, 15)
        Me.FirstClassLabel.TabIndex = 13
        Me.FirstClassLabel.Text = StringDecoder.GetString(-943655702)
        Me.FirstClassLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TaxOptionsPanel
        '
        Me.TaxOptionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TaxOptionsPanel.Controls.Add(Me.TaxOptionsInnerPanel)
        Me.TaxOptionsPanel.Location = New System.Drawing.Point(274, 85)
        Me.TaxOptionsPanel.Name = StringDecoder.GetString(-943684837)
        Me.TaxOptionsPanel.Size = New System.Drawing.Size(179, 69)
        Me.TaxOptionsPanel.TabIndex = 12
        '
        'TaxOptionsInnerPanel
        '
        Me.TaxOptionsInnerPanel.AutoScroll = True
        Me.TaxOptionsInnerPanel.AutoSize = True
        Me.TaxOptionsInnerPanel.Controls.Add(Me.TaxCheckBox)
        Me.TaxOptionsInnerPanel.Controls.Add(Me.TaxLinesGrid)
        Me.TaxOptionsInnerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TaxOptionsInnerPanel.Location = New System.Drawing.Point(0, 0)
        Me.TaxOptionsInnerPanel.Name = StringDecoder.GetString(-943657288)
        Me.TaxOptionsInnerPanel.Size = New System.Drawing.Size(177, 67)
        Me.TaxOptionsInnerPanel.TabIndex = 2
        '
        'TaxCheckBox
        '
        Me.TaxCheckBox.AutoSize = True
        Me.TaxCheckBox.Location = New System.Drawing.Point(169, 13)
        Me.TaxCheckBox.Name = StringDecoder.GetString(-943657267)
        Me.TaxCheckBox.Size = New System.Drawing.Size(173, 17)
        Me.TaxCheckBox.TabIndex = 0
        Me.TaxCheckBox.Tag = StringDecoder.GetString(-943657257)
        Me.TaxCheckBox.Text = StringDecoder.GetString(-943657241)
        Me.TaxCheckBox.UseVisualStyleBackColor = True
        '
        'TaxLinesGrid
        '
        Me.TaxLinesGrid.BackColor = System.Drawing.SystemColors.Control
        Me.TaxLinesGrid.Bloqueado = False
        Me.TaxLinesGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TaxLinesGrid.ColorFondo = System.Drawing.Color.Empty
        Me.TaxLinesGrid.ColorTitulo = System.Drawing.Color.Empty
        Me.TaxLinesGrid.ColumnaSeleccionada = 0
        Me.TaxLinesGrid.Dibujar = False
        Me.TaxLinesGrid.LineaSeleccionada = 0
        Me.TaxLinesGrid.Location = New System.Drawing.Point(169, 36)
        Me.TaxLinesGrid.Name = StringDecoder.GetString(-943658721)
        Me.TaxLinesGrid.NombreColumnaSeleccionada = ""
        Me.TaxLinesGrid.Size = New System.Drawing.Size(377, 130)
        Me.TaxLinesGrid.TabIndex = 1
        '
        'LowerScrollPanel
        '
        Me.LowerScrollPanel.AutoScroll = True
        Me.LowerScrollPanel.Controls.Add(Me.HeaderTopPanel)
        Me.LowerScrollPanel.Controls.Add(Me.SectionTitlePanel)
        Me.LowerScrollPanel.Location = New System.Drawing.Point(105, 244)
        Me.LowerScrollPanel.Name = StringDecoder.GetString(-943658720)
        Me.LowerScrollPanel.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.LowerScrollPanel.Size = New System.Drawing.Size(159, 173)
        Me.LowerScrollPanel.TabIndex = 26
        '
        'HeaderTopPanel
        '
        Me.HeaderTopPanel.Controls.Add(Me.HeaderLabel)
        Me.HeaderTopPanel.Controls.Add(Me.HeaderTextBox)
        Me.HeaderTopPanel.Controls.Add(Me.SectionTitleLabel)
        Me.HeaderTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderTopPanel.Location = New System.Drawing.Point(0, 79)
        Me.HeaderTopPanel.Name = StringDecoder.GetString(-943658701)
        Me.HeaderTopPanel.Size = New System.Drawing.Size(159, 60)
        Me.HeaderTopPanel.TabIndex = 2
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Location = New System.Drawing.Point(3, 28)
        Me.HeaderLabel.Name = StringDecoder.GetString(-943676347)
        Me.HeaderLabel.Size = New System.Drawing.Size(160, 15)
        Me.HeaderLabel.TabIndex = 0
        Me.HeaderLabel.Text = StringDecoder.GetString(-943658684)
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderTextBox
        '
        Me.HeaderTextBox.Location = New System.Drawing.Point(169, 25)
        Me.HeaderTextBox.Name = StringDecoder.GetString(-943658665)
        Me.HeaderTextBox.Size = New System.Drawing.Size(318, 20)
        Me.HeaderTextBox.TabIndex = 0
        Me.HeaderTextBox.Tag = StringDecoder.GetString(-943658631)
        '
        'SectionTitleLabel
        '
        Me.SectionTitleLabel.AutoSize = True
        Me.SectionTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionTitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SectionTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.SectionTitleLabel.Name = StringDecoder.GetString(-943658615)
        Me.SectionTitleLabel.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.SectionTitleLabel.Size = New System.Drawing.Size(167, 16)
        Me.SectionTitleLabel.TabIndex = 4
        Me.SectionTitleLabel.Text = StringDecoder.GetString(-943658598)
        '
        'SectionTitlePanel
        '
        Me.SectionTitlePanel.Controls.Add(Me.ChargeTitleLabel)
        Me.SectionTitlePanel.Controls.Add(Me.ChargeTextBox)
        Me.SectionTitlePanel.Controls.Add(Me.ChargeLabel)
        Me.SectionTitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionTitlePanel.Location = New System.Drawing.Point(0, 5)
        Me.SectionTitlePanel.Name = StringDecoder.GetString(-943658585)
        Me.SectionTitlePanel.Size = New System.Drawing.Size(159, 74)
        Me.SectionTitlePanel.TabIndex = 0
        '
        'ChargeTitleLabel
        '
        Me.ChargeTitleLabel.AutoSize = True
        Me.ChargeTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ChargeTitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChargeTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.ChargeTitleLabel.Name = StringDecoder.GetString(-943658552)
        Me.ChargeTitleLabel.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ChargeTitleLabel.Size = New System.Drawing.Size(96, 16)
        Me.ChargeTitleLabel.TabIndex = 2
        Me.ChargeTitleLabel.Text = StringDecoder.GetString(-943658531)
        '
        'ChargeTextBox
        '
        Me.ChargeTextBox.Location = New System.Drawing.Point(169, 22)
        Me.ChargeTextBox.Name = StringDecoder.GetString(-943658513)
        Me.ChargeTextBox.Size = New System.Drawing.Size(84, 20)
        Me.ChargeTextBox.TabIndex = 0
        Me.ChargeTextBox.Tag = StringDecoder.GetString(-943658631)
        '
        'ChargeLabel
        '
        Me.ChargeLabel.Location = New System.Drawing.Point(3, 22)
        Me.ChargeLabel.Name = StringDecoder.GetString(-943658511)
        Me.ChargeLabel.Size = New System.Drawing.Size(160, 27)
        Me.ChargeLabel.TabIndex = 14
        Me.ChargeLabel.Text = StringDecoder.GetString(-943659005)
        Me.ChargeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PriceBreakdownPanel
        '
        Me.PriceBreakdownPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PriceBreakdownPanel.Controls.Add(Me.PriceCostPanel)
        Me.PriceBreakdownPanel.Location = New System.Drawing.Point(402, 269)
        Me.PriceBreakdownPanel.Name = StringDecoder.GetString(-943663819)
        Me.PriceBreakdownPanel.Size = New System.Drawing.Size(200, 100)
        Me.PriceBreakdownPanel.TabIndex = 27
        '
        'PriceCostPanel
        '
        Me.PriceCostPanel.BackColor = System.Drawing.Color.Transparent
        Me.PriceCostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PriceCostPanel.Location = New System.Drawing.Point(0, 0)
        Me.PriceCostPanel.Name = StringDecoder.GetString(-943658935)
        Me.PriceCostPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.PriceCostPanel.Size = New System.Drawing.Size(198, 98)
        Me.PriceCostPanel.TabIndex = 0
        '
        'ActionsPanel
        '
        Me.ActionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ActionsPanel.Controls.Add(Me.SalePricePanel)
        Me.ActionsPanel.Location = New System.Drawing.Point(555, 159)
        Me.ActionsPanel.Name = StringDecoder.GetString(-943658917)
        Me.ActionsPanel.Size = New System.Drawing.Size(200, 100)
        Me.ActionsPanel.TabIndex = 28
        '
        'SalePricePanel
        '
        Me.SalePricePanel.BackColor = System.Drawing.Color.Transparent
        Me.SalePricePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalePricePanel.Location = New System.Drawing.Point(0, 0)
        Me.SalePricePanel.Name = StringDecoder.GetString(-943658899)
        Me.SalePricePanel.Padding = New System.Windows.Forms.Padding(10)
        Me.SalePricePanel.Size = New System.Drawing.Size(198, 98)
        Me.SalePricePanel.TabIndex = 1
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 13)
        Me.MainToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(798, 25)
        Me.MainToolStrip.TabIndex = 29
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.RightContentPanel)
        Me.RightPanel.Controls.Add(Me.RightTopPanel)
        Me.RightPanel.Location = New System.Drawing.Point(730, 100)
        Me.RightPanel.Name = StringDecoder.GetString(-943658884)
        Me.RightPanel.Size = New System.Drawing.Size(165, 73)
        Me.RightPanel.TabIndex = 30
        '
        'RightContentPanel
        '
        Me.RightContentPanel.Controls.Add(Me.ClassificationHostPanel)
        Me.RightContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightContentPanel.Location = New System.Drawing.Point(0, 27)
        Me.RightContentPanel.Name = StringDecoder.GetString(-943658865)
        Me.RightContentPanel.Size = New System.Drawing.Size(165, 46)
        Me.RightContentPanel.TabIndex = 5
        '
        'ClassificationHostPanel
        '
        Me.ClassificationHostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClassificationHostPanel.Location = New System.Drawing.Point(0, 0)
        Me.ClassificationHostPanel.Name = StringDecoder.GetString(-943658860)
        Me.ClassificationHostPanel.Size = New System.Drawing.Size(165, 46)
        Me.ClassificationHostPanel.TabIndex = 1
        '
        'RightTopPanel
        '
        Me.RightTopPanel.AutoSize = True
        Me.RightTopPanel.BackColor = System.Drawing.Color.White
        Me.RightTopPanel.Controls.Add(Me.ProductTabBar)
        Me.RightTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RightTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightTopPanel.Name = StringDecoder.GetString(-943658823)
        Me.RightTopPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.RightTopPanel.Size = New System.Drawing.Size(165, 27)
        Me.RightTopPanel.TabIndex = 107
        Me.RightTopPanel.TabStop = True
        '
        'ProductTabBar
        '
        Me.ProductTabBar.AutoSize = True
        Me.ProductTabBar.BackColor = System.Drawing.Color.White
        Me.ProductTabBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProductTabBar.Location = New System.Drawing.Point(5, 5)
        Me.ProductTabBar.Name = StringDecoder.GetString(-943658807)
        Me.ProductTabBar.Size = New System.Drawing.Size(155, 17)
        Me.ProductTabBar.TabIndex = 1
        Me.ProductTabBar.TabStop = False
        '
        'frm_alPaquete
        '
        Me.ClientSize = New System.Drawing.Size(798, 521)
        Me.Controls.Add(Me.RightPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.DetailHostPanel)
        Me.Controls.Add(Me.ActionsPanel)
        Me.Controls.Add(Me.PriceBreakdownPanel)
        Me.Controls.Add(Me.LowerScrollPanel)
        Me.Controls.Add(Me.TaxOptionsPanel)
        Me.Name = StringDecoder.GetString(-943662044)
        Me.Controls.SetChildIndex(Me.TaxOptionsPanel, 0)
        Me.Controls.SetChildIndex(Me.LowerScrollPanel, 0)
        Me.Controls.SetChildIndex(Me.PriceBreakdownPanel, 0)
        Me.Controls.SetChildIndex(Me.ActionsPanel, 0)
        Me.Controls.SetChildIndex(Me.DetailHostPanel, 0)
        Me.Controls.SetChildIndex(Me.MainToolStrip, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.RightPanel, 0)
        Me.DetailHostPanel.ResumeLayout(False)
        Me.ScrollContentPanel.ResumeLayout(False)
        Me.ScrollContentPanel.PerformLayout()
        Me.TaxOptionsPanel.ResumeLayout(False)
        Me.TaxOptionsPanel.PerformLayout()
        Me.TaxOptionsInnerPanel.ResumeLayout(False)
        Me.TaxOptionsInnerPanel.PerformLayout()
        Me.LowerScrollPanel.ResumeLayout(False)
        Me.HeaderTopPanel.ResumeLayout(False)
        Me.HeaderTopPanel.PerformLayout()
        Me.SectionTitlePanel.ResumeLayout(False)
        Me.SectionTitlePanel.PerformLayout()
        Me.PriceBreakdownPanel.ResumeLayout(False)
        Me.ActionsPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.RightPanel.PerformLayout()
        Me.RightContentPanel.ResumeLayout(False)
        Me.RightTopPanel.ResumeLayout(False)
        Me.RightTopPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents DetailHostPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollContentPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents FlagLabel As System.Windows.Forms.Label
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdClassTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondClassTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstClassTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdClassLabel As System.Windows.Forms.Label
    Friend WithEvents SecondClassLabel As System.Windows.Forms.Label
    Friend WithEvents FirstClassLabel As System.Windows.Forms.Label
    Friend WithEvents ValueDateButton As System.Windows.Forms.Button
    Friend WithEvents TaxOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents TaxOptionsInnerPanel As System.Windows.Forms.Panel
    Friend WithEvents TaxCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TaxLinesGrid As objCaptura.Captura
    Friend WithEvents LowerScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderTopPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SectionTitleLabel As System.Windows.Forms.Label
    Friend WithEvents SectionTitlePanel As System.Windows.Forms.Panel
    Friend WithEvents ChargeTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ChargeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ChargeLabel As System.Windows.Forms.Label
    Friend WithEvents PriceBreakdownPanel As System.Windows.Forms.Panel
    Friend WithEvents PriceCostPanel As ProductLinesControl
    Friend WithEvents ActionsPanel As System.Windows.Forms.Panel
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents MarginLabel As System.Windows.Forms.Label
    Friend WithEvents CostLabel As System.Windows.Forms.Label
    Friend WithEvents RequiresReviewCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UnitTypeLabel As System.Windows.Forms.Label
    Friend WithEvents CurrencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents SalePricePanel As ProductLinesControl
    Friend WithEvents SubtotalValueLabel As System.Windows.Forms.Label
    Friend WithEvents ProfitLabel As System.Windows.Forms.Label
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents RightContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ClassificationHostPanel As System.Windows.Forms.Panel
    Friend WithEvents RightTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ProductTabBar As ButtonListPanel
    Friend WithEvents TaxRateLabel As System.Windows.Forms.Label
    Friend WithEvents TaxRateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BasicUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CostLinesGrid As objCaptura.Captura
    Friend WithEvents BasicUnitValueLabel As System.Windows.Forms.Label
End Class
