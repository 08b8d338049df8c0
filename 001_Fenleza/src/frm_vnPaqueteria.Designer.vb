<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_vnPaqueteria
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.RatesButton = New System.Windows.Forms.Button()
        Me.QuotesButton = New System.Windows.Forms.Button()
        Me.ContentsBox = New System.Windows.Forms.TextBox()
        Me.CopiesBox = New System.Windows.Forms.TextBox()
        Me.WeightBox = New System.Windows.Forms.TextBox()
        Me.HeightBox = New System.Windows.Forms.TextBox()
        Me.WidthBox = New System.Windows.Forms.TextBox()
        Me.CopiesLabel = New System.Windows.Forms.Label()
        Me.ContentsLabel = New System.Windows.Forms.Label()
        Me.WeightLabel = New System.Windows.Forms.Label()
        Me.LengthBox = New System.Windows.Forms.TextBox()
        Me.HeightLabel = New System.Windows.Forms.Label()
        Me.WidthLabel = New System.Windows.Forms.Label()
        Me.LengthLabel = New System.Windows.Forms.Label()
        Me.SectionLabel = New System.Windows.Forms.Label()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.RatesGrid = New System.Windows.Forms.DataGridView()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.SummaryGroup = New System.Windows.Forms.GroupBox()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        CType(Me.RatesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel.SuspendLayout()
        Me.SummaryGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.CloseButton)
        Me.OptionsGroup.Controls.Add(Me.RatesButton)
        Me.OptionsGroup.Controls.Add(Me.QuotesButton)
        Me.OptionsGroup.Controls.Add(Me.ContentsBox)
        Me.OptionsGroup.Controls.Add(Me.CopiesBox)
        Me.OptionsGroup.Controls.Add(Me.WeightBox)
        Me.OptionsGroup.Controls.Add(Me.HeightBox)
        Me.OptionsGroup.Controls.Add(Me.WidthBox)
        Me.OptionsGroup.Controls.Add(Me.CopiesLabel)
        Me.OptionsGroup.Controls.Add(Me.ContentsLabel)
        Me.OptionsGroup.Controls.Add(Me.WeightLabel)
        Me.OptionsGroup.Controls.Add(Me.LengthBox)
        Me.OptionsGroup.Controls.Add(Me.HeightLabel)
        Me.OptionsGroup.Controls.Add(Me.WidthLabel)
        Me.OptionsGroup.Controls.Add(Me.LengthLabel)
        Me.OptionsGroup.Controls.Add(Me.SectionLabel)
        Me.OptionsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsGroup.Location = New System.Drawing.Point(0, 169)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Size = New System.Drawing.Size(250, 391)
        Me.OptionsGroup.TabIndex = 1
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Envio"
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(35, 362)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(188, 23)
        Me.CloseButton.TabIndex = 8
        Me.CloseButton.Text = "Cotizar Entre Sucursales"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'RatesButton
        '
        Me.RatesButton.Location = New System.Drawing.Point(35, 296)
        Me.RatesButton.Name = "RatesButton"
        Me.RatesButton.Size = New System.Drawing.Size(188, 23)
        Me.RatesButton.TabIndex = 7
        Me.RatesButton.Text = "Cotizar Otras Paqueterias"
        Me.RatesButton.UseVisualStyleBackColor = True
        '
        'QuotesButton
        '
        Me.QuotesButton.Location = New System.Drawing.Point(35, 267)
        Me.QuotesButton.Name = "QuotesButton"
        Me.QuotesButton.Size = New System.Drawing.Size(188, 23)
        Me.QuotesButton.TabIndex = 6
        Me.QuotesButton.Text = "Cotizar"
        Me.QuotesButton.UseVisualStyleBackColor = True
        '
        'ContentsBox
        '
        Me.ContentsBox.Location = New System.Drawing.Point(74, 182)
        Me.ContentsBox.MaxLength = 50
        Me.ContentsBox.Multiline = True
        Me.ContentsBox.Name = "ContentsBox"
        Me.ContentsBox.Size = New System.Drawing.Size(170, 51)
        Me.ContentsBox.TabIndex = 5
        Me.ContentsBox.Text = "Contenido"
        '
        'CopiesBox
        '
        Me.CopiesBox.Location = New System.Drawing.Point(74, 156)
        Me.CopiesBox.Name = "CopiesBox"
        Me.CopiesBox.Size = New System.Drawing.Size(62, 20)
        Me.CopiesBox.TabIndex = 4
        Me.CopiesBox.Text = "10"
        '
        'WeightBox
        '
        Me.WeightBox.Location = New System.Drawing.Point(74, 130)
        Me.WeightBox.Name = "WeightBox"
        Me.WeightBox.Size = New System.Drawing.Size(62, 20)
        Me.WeightBox.TabIndex = 3
        Me.WeightBox.Text = "10"
        '
        'HeightBox
        '
        Me.HeightBox.Location = New System.Drawing.Point(74, 104)
        Me.HeightBox.Name = "HeightBox"
        Me.HeightBox.Size = New System.Drawing.Size(62, 20)
        Me.HeightBox.TabIndex = 2
        Me.HeightBox.Text = "10"
        '
        'WidthBox
        '
        Me.WidthBox.Location = New System.Drawing.Point(74, 78)
        Me.WidthBox.Name = "WidthBox"
        Me.WidthBox.Size = New System.Drawing.Size(62, 20)
        Me.WidthBox.TabIndex = 1
        Me.WidthBox.Text = "10"
        '
        'CopiesLabel
        '
        Me.CopiesLabel.AutoSize = True
        Me.CopiesLabel.Location = New System.Drawing.Point(15, 159)
        Me.CopiesLabel.Name = "CopiesLabel"
        Me.CopiesLabel.Size = New System.Drawing.Size(49, 13)
        Me.CopiesLabel.TabIndex = 1
        Me.CopiesLabel.Text = "Volumen"
        '
        'ContentsLabel
        '
        Me.ContentsLabel.Location = New System.Drawing.Point(15, 185)
        Me.ContentsLabel.Name = "ContentsLabel"
        Me.ContentsLabel.Size = New System.Drawing.Size(53, 48)
        Me.ContentsLabel.TabIndex = 1
        Me.ContentsLabel.Text = "Descripción del contenido"
        '
        'WeightLabel
        '
        Me.WeightLabel.AutoSize = True
        Me.WeightLabel.Location = New System.Drawing.Point(15, 133)
        Me.WeightLabel.Name = "WeightLabel"
        Me.WeightLabel.Size = New System.Drawing.Size(55, 13)
        Me.WeightLabel.TabIndex = 1
        Me.WeightLabel.Text = "Peso (Kg)"
        '
        'LengthBox
        '
        Me.LengthBox.Location = New System.Drawing.Point(74, 52)
        Me.LengthBox.Name = "LengthBox"
        Me.LengthBox.Size = New System.Drawing.Size(62, 20)
        Me.LengthBox.TabIndex = 0
        Me.LengthBox.Text = "10"
        '
        'HeightLabel
        '
        Me.HeightLabel.AutoSize = True
        Me.HeightLabel.Location = New System.Drawing.Point(15, 107)
        Me.HeightLabel.Name = "HeightLabel"
        Me.HeightLabel.Size = New System.Drawing.Size(25, 13)
        Me.HeightLabel.TabIndex = 1
        Me.HeightLabel.Text = "Alto"
        '
        'WidthLabel
        '
        Me.WidthLabel.AutoSize = True
        Me.WidthLabel.Location = New System.Drawing.Point(15, 81)
        Me.WidthLabel.Name = "WidthLabel"
        Me.WidthLabel.Size = New System.Drawing.Size(38, 13)
        Me.WidthLabel.TabIndex = 1
        Me.WidthLabel.Text = "Ancho"
        '
        'LengthLabel
        '
        Me.LengthLabel.AutoSize = True
        Me.LengthLabel.Location = New System.Drawing.Point(15, 55)
        Me.LengthLabel.Name = "LengthLabel"
        Me.LengthLabel.Size = New System.Drawing.Size(34, 13)
        Me.LengthLabel.TabIndex = 1
        Me.LengthLabel.Text = ""
        '
        'SectionLabel
        '
        Me.SectionLabel.AutoSize = True
        Me.SectionLabel.Location = New System.Drawing.Point(15, 26)
        Me.SectionLabel.Name = "SectionLabel"
        Me.SectionLabel.Size = New System.Drawing.Size(121, 13)
        Me.SectionLabel.TabIndex = 1
        Me.SectionLabel.Text = ""
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.RatesGrid)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Location = New System.Drawing.Point(10, 10)
        Me.GridPanel.Name = "GridPanel"
        Me.GridPanel.Padding = New System.Windows.Forms.Padding(0, 5, 10, 0)
        Me.GridPanel.Size = New System.Drawing.Size(617, 560)
        Me.GridPanel.TabIndex = 1
        '
        'RatesGrid
        '
        Me.RatesGrid.AllowUserToAddRows = False
        Me.RatesGrid.AllowUserToDeleteRows = False
        Me.RatesGrid.AllowUserToResizeRows = False
        Me.RatesGrid.BackgroundColor = System.Drawing.Color.White
        Me.RatesGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.RatesGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RatesGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.RatesGrid.ColumnHeadersHeight = 33
        Me.RatesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.RatesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RatesGrid.EnableHeadersVisualStyles = False
        Me.RatesGrid.Location = New System.Drawing.Point(0, 5)
        Me.RatesGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.RatesGrid.Name = "RatesGrid"
        Me.RatesGrid.RowHeadersVisible = False
        Me.RatesGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RatesGrid.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.RatesGrid.RowTemplate.Height = 18
        Me.RatesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RatesGrid.ShowCellToolTips = False
        Me.RatesGrid.ShowEditingIcon = False
        Me.RatesGrid.Size = New System.Drawing.Size(607, 555)
        Me.RatesGrid.StandardTab = True
        Me.RatesGrid.TabIndex = 0
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.OptionsGroup)
        Me.SidePanel.Controls.Add(Me.SummaryGroup)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.SidePanel.Location = New System.Drawing.Point(627, 10)
        Me.SidePanel.Name = "SidePanel"
        Me.SidePanel.Size = New System.Drawing.Size(250, 560)
        Me.SidePanel.TabIndex = 0
        '
        'SummaryGroup
        '
        Me.SummaryGroup.Controls.Add(Me.SummaryLabel)
        Me.SummaryGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryGroup.Location = New System.Drawing.Point(0, 0)
        Me.SummaryGroup.Name = "SummaryGroup"
        Me.SummaryGroup.Size = New System.Drawing.Size(250, 169)
        Me.SummaryGroup.TabIndex = 2
        Me.SummaryGroup.TabStop = False
        Me.SummaryGroup.Text = "Instrucciones"
        '
        'SummaryLabel
        '
        Me.SummaryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.Location = New System.Drawing.Point(6, 16)
        Me.SummaryLabel.Name = "SummaryLabel"
        Me.SummaryLabel.Size = New System.Drawing.Size(238, 150)
        Me.SummaryLabel.TabIndex = 0
        '
        'frm_vnPaqueteria
        '
        Me.AcceptButton = Me.QuotesButton
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(887, 580)
        Me.Controls.Add(Me.GridPanel)
        Me.Controls.Add(Me.SidePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_vnPaqueteria"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cotizador de Paquetería"
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.GridPanel.ResumeLayout(False)
        CType(Me.RatesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel.ResumeLayout(False)
        Me.SummaryGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents RatesButton As System.Windows.Forms.Button
    Friend WithEvents QuotesButton As System.Windows.Forms.Button
    Friend WithEvents ContentsBox As System.Windows.Forms.TextBox
    Friend WithEvents CopiesBox As System.Windows.Forms.TextBox
    Friend WithEvents WeightBox As System.Windows.Forms.TextBox
    Friend WithEvents HeightBox As System.Windows.Forms.TextBox
    Friend WithEvents WidthBox As System.Windows.Forms.TextBox
    Friend WithEvents CopiesLabel As System.Windows.Forms.Label
    Friend WithEvents ContentsLabel As System.Windows.Forms.Label
    Friend WithEvents WeightLabel As System.Windows.Forms.Label
    Friend WithEvents LengthBox As System.Windows.Forms.TextBox
    Friend WithEvents HeightLabel As System.Windows.Forms.Label
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents LengthLabel As System.Windows.Forms.Label
    Friend WithEvents SectionLabel As System.Windows.Forms.Label
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents RatesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents SummaryGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
End Class
