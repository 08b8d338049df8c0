<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductLinesControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.TotalsPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ProductRowPanel = New System.Windows.Forms.Panel()
        Me.ProductCodeBox = New System.Windows.Forms.TextBox()
        Me.ProductLabel = New System.Windows.Forms.Label()
        Me.SeparatorLabel = New System.Windows.Forms.Label()
        Me.NoInterestCheck = New System.Windows.Forms.CheckBox()
        Me.DiscountCheck = New System.Windows.Forms.CheckBox()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.NotesBox = New System.Windows.Forms.TextBox()
        Me.DescriptionBox = New System.Windows.Forms.TextBox()
        Me.ShowCustomerCheck = New System.Windows.Forms.CheckBox()
        Me.RateLabel = New System.Windows.Forms.Label()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CustomerLabel = New System.Windows.Forms.Label()
        Me.LineGrid = New objCaptura.Captura()
        Me.CustomerSelector = New DrataLor.ocxCodigoCliente()
        Me.ContentPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ProductRowPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.LineGrid)
        Me.ContentPanel.Controls.Add(Me.FooterPanel)
        Me.ContentPanel.Controls.Add(Me.HeaderPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(10, 10)
        Me.ContentPanel.Name = StringDecoder.GetString(-943684137)
        Me.ContentPanel.Size = New System.Drawing.Size(663, 534)
        Me.ContentPanel.TabIndex = 4
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.TotalsPanel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 465)
        Me.FooterPanel.Name = StringDecoder.GetString(-943684102)
        Me.FooterPanel.Size = New System.Drawing.Size(663, 69)
        Me.FooterPanel.TabIndex = 2
        '
        'TotalsPanel
        '
        Me.TotalsPanel.AutoSize = True
        Me.TotalsPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.TotalsPanel.Location = New System.Drawing.Point(613, 0)
        Me.TotalsPanel.MinimumSize = New System.Drawing.Size(50, 0)
        Me.TotalsPanel.Name = StringDecoder.GetString(-943653198)
        Me.TotalsPanel.Size = New System.Drawing.Size(50, 69)
        Me.TotalsPanel.TabIndex = 128
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.Controls.Add(Me.ProductRowPanel)
        Me.HeaderPanel.Controls.Add(Me.DetailsPanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = StringDecoder.GetString(-943684543)
        Me.HeaderPanel.Size = New System.Drawing.Size(663, 172)
        Me.HeaderPanel.TabIndex = 0
        '
        'ProductRowPanel
        '
        Me.ProductRowPanel.AutoSize = True
        Me.ProductRowPanel.Controls.Add(Me.ProductCodeBox)
        Me.ProductRowPanel.Controls.Add(Me.ProductLabel)
        Me.ProductRowPanel.Controls.Add(Me.SeparatorLabel)
        Me.ProductRowPanel.Controls.Add(Me.NoInterestCheck)
        Me.ProductRowPanel.Controls.Add(Me.DiscountCheck)
        Me.ProductRowPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProductRowPanel.Location = New System.Drawing.Point(0, 138)
        Me.ProductRowPanel.Name = StringDecoder.GetString(-943412117)
        Me.ProductRowPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.ProductRowPanel.Size = New System.Drawing.Size(663, 34)
        Me.ProductRowPanel.TabIndex = 1
        '
        'ProductCodeBox
        '
        Me.ProductCodeBox.BackColor = System.Drawing.Color.White
        Me.ProductCodeBox.Location = New System.Drawing.Point(167, 6)
        Me.ProductCodeBox.Name = StringDecoder.GetString(-943412101)
        Me.ProductCodeBox.ReadOnly = True
        Me.ProductCodeBox.Size = New System.Drawing.Size(66, 20)
        Me.ProductCodeBox.TabIndex = 0
        Me.ProductCodeBox.Tag = ""
        '
        'ProductLabel
        '
        Me.ProductLabel.Location = New System.Drawing.Point(1, 9)
        Me.ProductLabel.Name = StringDecoder.GetString(-943670561)
        Me.ProductLabel.Size = New System.Drawing.Size(160, 15)
        Me.ProductLabel.TabIndex = 126
        Me.ProductLabel.Text = StringDecoder.GetString(-943412085)
        Me.ProductLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SeparatorLabel
        '
        Me.SeparatorLabel.AutoSize = True
        Me.SeparatorLabel.Location = New System.Drawing.Point(239, 9)
        Me.SeparatorLabel.Name = StringDecoder.GetString(-943670279)
        Me.SeparatorLabel.Size = New System.Drawing.Size(15, 13)
        Me.SeparatorLabel.TabIndex = 126
        Me.SeparatorLabel.Text = StringDecoder.GetString(-943679823)
        Me.SeparatorLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NoInterestCheck
        '
        Me.NoInterestCheck.AutoSize = True
        Me.NoInterestCheck.Location = New System.Drawing.Point(455, 8)
        Me.NoInterestCheck.Name = StringDecoder.GetString(-943657267)
        Me.NoInterestCheck.Size = New System.Drawing.Size(138, 17)
        Me.NoInterestCheck.TabIndex = 1
        Me.NoInterestCheck.Tag = ""
        Me.NoInterestCheck.Text = StringDecoder.GetString(-943412078)
        Me.NoInterestCheck.UseVisualStyleBackColor = True
        '
        'DiscountCheck
        '
        Me.DiscountCheck.AutoSize = True
        Me.DiscountCheck.Location = New System.Drawing.Point(263, 8)
        Me.DiscountCheck.Name = StringDecoder.GetString(-943647017)
        Me.DiscountCheck.Size = New System.Drawing.Size(130, 17)
        Me.DiscountCheck.TabIndex = 1
        Me.DiscountCheck.Tag = ""
        Me.DiscountCheck.Text = StringDecoder.GetString(-943412045)
        Me.DiscountCheck.UseVisualStyleBackColor = True
        '
        'DetailsPanel
        '
        Me.DetailsPanel.AutoSize = True
        Me.DetailsPanel.Controls.Add(Me.CustomerLabel)
        Me.DetailsPanel.Controls.Add(Me.CustomerSelector)
        Me.DetailsPanel.Controls.Add(Me.RemoveButton)
        Me.DetailsPanel.Controls.Add(Me.NotesBox)
        Me.DetailsPanel.Controls.Add(Me.DescriptionBox)
        Me.DetailsPanel.Controls.Add(Me.ShowCustomerCheck)
        Me.DetailsPanel.Controls.Add(Me.RateLabel)
        Me.DetailsPanel.Controls.Add(Me.NotesLabel)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsPanel.Location = New System.Drawing.Point(0, 0)
        Me.DetailsPanel.Name = StringDecoder.GetString(-943594066)
        Me.DetailsPanel.Size = New System.Drawing.Size(663, 138)
        Me.DetailsPanel.TabIndex = 0
        '
        'RemoveButton
        '
        Me.RemoveButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.RemoveButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RemoveButton.Location = New System.Drawing.Point(522, 29)
        Me.RemoveButton.Name = StringDecoder.GetString(-943669606)
        Me.RemoveButton.Size = New System.Drawing.Size(127, 23)
        Me.RemoveButton.TabIndex = 130
        Me.RemoveButton.TabStop = False
        Me.RemoveButton.Text = StringDecoder.GetString(-943431974)
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'NotesBox
        '
        Me.NotesBox.Location = New System.Drawing.Point(167, 29)
        Me.NotesBox.Multiline = True
        Me.NotesBox.Name = StringDecoder.GetString(-943426082)
        Me.NotesBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesBox.Size = New System.Drawing.Size(349, 57)
        Me.NotesBox.TabIndex = 1
        Me.NotesBox.Tag = ""
        '
        'DescriptionBox
        '
        Me.DescriptionBox.BackColor = System.Drawing.Color.White
        Me.DescriptionBox.Location = New System.Drawing.Point(167, 3)
        Me.DescriptionBox.Name = StringDecoder.GetString(-943412002)
        Me.DescriptionBox.ReadOnly = True
        Me.DescriptionBox.Size = New System.Drawing.Size(482, 20)
        Me.DescriptionBox.TabIndex = 0
        Me.DescriptionBox.Tag = ""
        '
        'ShowCustomerCheck
        '
        Me.ShowCustomerCheck.AutoSize = True
        Me.ShowCustomerCheck.Location = New System.Drawing.Point(167, 92)
        Me.ShowCustomerCheck.Name = StringDecoder.GetString(-943648483)
        Me.ShowCustomerCheck.Size = New System.Drawing.Size(253, 17)
        Me.ShowCustomerCheck.TabIndex = 2
        Me.ShowCustomerCheck.Tag = ""
        Me.ShowCustomerCheck.Text = StringDecoder.GetString(-943411993)
        Me.ShowCustomerCheck.UseVisualStyleBackColor = True
        '
        'RateLabel
        '
        Me.RateLabel.Location = New System.Drawing.Point(1, 6)
        Me.RateLabel.Name = StringDecoder.GetString(-943670349)
        Me.RateLabel.Size = New System.Drawing.Size(160, 15)
        Me.RateLabel.TabIndex = 126
        Me.RateLabel.Text = StringDecoder.GetString(-943411411)
        Me.RateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesLabel
        '
        Me.NotesLabel.Location = New System.Drawing.Point(1, 32)
        Me.NotesLabel.Name = StringDecoder.GetString(-943670701)
        Me.NotesLabel.Size = New System.Drawing.Size(160, 15)
        Me.NotesLabel.TabIndex = 129
        Me.NotesLabel.Text = StringDecoder.GetString(-943693282)
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 300
        '
        'CustomerLabel
        '
        Me.CustomerLabel.Location = New System.Drawing.Point(0, 117)
        Me.CustomerLabel.Name = StringDecoder.GetString(-943411402)
        Me.CustomerLabel.Size = New System.Drawing.Size(160, 15)
        Me.CustomerLabel.TabIndex = 132
        Me.CustomerLabel.Text = StringDecoder.GetString(-943702760)
        Me.CustomerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LineGrid
        '
        Me.LineGrid.BackColor = System.Drawing.SystemColors.Control
        Me.LineGrid.Bloqueado = False
        Me.LineGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineGrid.ColorFondo = System.Drawing.Color.Empty
        Me.LineGrid.ColorTitulo = System.Drawing.Color.Empty
        Me.LineGrid.ColumnaSeleccionada = 0
        Me.LineGrid.Dibujar = False
        Me.LineGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LineGrid.LineaSeleccionada = 0
        Me.LineGrid.Location = New System.Drawing.Point(0, 172)
        Me.LineGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.LineGrid.Name = StringDecoder.GetString(-943661261)
        Me.LineGrid.NombreColumnaSeleccionada = ""
        Me.LineGrid.Size = New System.Drawing.Size(663, 293)
        Me.LineGrid.TabIndex = 2
        '
        'CustomerSelector
        '
        Me.CustomerSelector.AutoScroll = True
        Me.CustomerSelector.IndiceCliente = 0
        Me.CustomerSelector.IndiceDireccion = 0
        Me.CustomerSelector.Location = New System.Drawing.Point(167, 115)
        Me.CustomerSelector.MostrarDireccion = False
        Me.CustomerSelector.Name = StringDecoder.GetString(-943635855)
        Me.CustomerSelector.Size = New System.Drawing.Size(296, 20)
        Me.CustomerSelector.TabIndex = 3
        '
        'ProductLinesControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ContentPanel)
        Me.DoubleBuffered = True
        Me.Name = StringDecoder.GetString(-943411363)
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Size = New System.Drawing.Size(683, 554)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ProductRowPanel.ResumeLayout(False)
        Me.ProductRowPanel.PerformLayout()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents LineGrid As objCaptura.Captura
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents RateLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents TotalsPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents SeparatorLabel As System.Windows.Forms.Label
    Friend WithEvents ProductLabel As System.Windows.Forms.Label
    Friend WithEvents ProductCodeBox As System.Windows.Forms.TextBox
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ShowCustomerCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ProductRowPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents DiscountCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NoInterestCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CustomerLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerSelector As DrataLor.ocxCodigoCliente
End Class
