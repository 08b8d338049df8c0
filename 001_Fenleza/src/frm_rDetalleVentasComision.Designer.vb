<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rDetalleVentasComision
    Inherits System.Windows.Forms.Form

    'Necesario para el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.DetailGrid = New objCaptura.Captura()
        Me.GridTitle = New System.Windows.Forms.Label()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.SellerList = New System.Windows.Forms.ListBox()
        Me.ListTitle = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.UnpaidRadio = New System.Windows.Forms.RadioButton()
        Me.AllRadio = New System.Windows.Forms.RadioButton()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Controls.Add(Me.HeaderPanel)
        Me.MainPanel.Controls.Add(Me.OptionsPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 25)
        Me.MainPanel.Name = "pnlPrincipal"
        Me.MainPanel.Size = New System.Drawing.Size(795, 404)
        Me.MainPanel.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.GridPanel)
        Me.ContentPanel.Controls.Add(Me.ListPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 72)
        Me.ContentPanel.Name = "pnlHeader"
        Me.ContentPanel.Size = New System.Drawing.Size(795, 332)
        Me.ContentPanel.TabIndex = 1
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.DetailGrid)
        Me.GridPanel.Controls.Add(Me.GridTitle)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Location = New System.Drawing.Point(200, 0)
        Me.GridPanel.Name = "pnlControles"
        Me.GridPanel.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.GridPanel.Size = New System.Drawing.Size(595, 332)
        Me.GridPanel.TabIndex = 1
        '
        'DetailGrid
        '
        Me.DetailGrid.BackColor = System.Drawing.SystemColors.Control
        Me.DetailGrid.Bloqueado = False
        Me.DetailGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailGrid.ColorFondo = System.Drawing.Color.Empty
        Me.DetailGrid.ColorTitulo = System.Drawing.Color.Empty
        Me.DetailGrid.ColumnaSeleccionada = 0
        Me.DetailGrid.Dibujar = False
        Me.DetailGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailGrid.LineaSeleccionada = 0
        Me.DetailGrid.Location = New System.Drawing.Point(6, 22)
        Me.DetailGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.DetailGrid.Name = "Cap"
        Me.DetailGrid.NombreColumnaSeleccionada = ""
        Me.DetailGrid.Size = New System.Drawing.Size(589, 310)
        Me.DetailGrid.TabIndex = 14
        '
        'GridTitle
        '
        Me.GridTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.GridTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridTitle.Location = New System.Drawing.Point(6, 0)
        Me.GridTitle.Name = "lblMenu"
        Me.GridTitle.Size = New System.Drawing.Size(589, 22)
        Me.GridTitle.TabIndex = 13
        Me.GridTitle.Text = "Detalle"
        Me.GridTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.SellerList)
        Me.ListPanel.Controls.Add(Me.ListTitle)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ListPanel.Location = New System.Drawing.Point(0, 0)
        Me.ListPanel.Name = "pnlCentro"
        Me.ListPanel.Size = New System.Drawing.Size(200, 332)
        Me.ListPanel.TabIndex = 0
        '
        'SellerList
        '
        Me.SellerList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SellerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SellerList.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SellerList.FormattingEnabled = True
        Me.SellerList.IntegralHeight = False
        Me.SellerList.ItemHeight = 15
        Me.SellerList.Location = New System.Drawing.Point(0, 22)
        Me.SellerList.Name = "lstReferencias"
        Me.SellerList.Size = New System.Drawing.Size(200, 310)
        Me.SellerList.Sorted = True
        Me.SellerList.TabIndex = 0
        '
        'ListTitle
        '
        Me.ListTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListTitle.Location = New System.Drawing.Point(0, 0)
        Me.ListTitle.Name = "lblLista"
        Me.ListTitle.Size = New System.Drawing.Size(200, 22)
        Me.ListTitle.TabIndex = 12
        Me.ListTitle.Text = "Vendedores"
        Me.ListTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 72)
        Me.HeaderPanel.Name = "pnlFooter"
        Me.HeaderPanel.Size = New System.Drawing.Size(795, 0)
        Me.HeaderPanel.TabIndex = 2
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.UnpaidRadio)
        Me.OptionsPanel.Controls.Add(Me.AllRadio)
        Me.OptionsPanel.Controls.Add(Me.HintLabel)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionsPanel.Location = New System.Drawing.Point(0, 0)
        Me.OptionsPanel.Name = "pnlCabecera"
        Me.OptionsPanel.Size = New System.Drawing.Size(795, 72)
        Me.OptionsPanel.TabIndex = 0
        '
        'UnpaidRadio
        '
        Me.UnpaidRadio.AutoSize = True
        Me.UnpaidRadio.Location = New System.Drawing.Point(12, 46)
        Me.UnpaidRadio.Name = "rbnComisionNeta"
        Me.UnpaidRadio.Size = New System.Drawing.Size(195, 17)
        Me.UnpaidRadio.TabIndex = 1
        Me.UnpaidRadio.TabStop = True
        Me.UnpaidRadio.Text = "Sin comisión"
        Me.UnpaidRadio.UseVisualStyleBackColor = True
        '
        'AllRadio
        '
        Me.AllRadio.AutoSize = True
        Me.AllRadio.Location = New System.Drawing.Point(12, 27)
        Me.AllRadio.Name = "rbnComisionConIVA"
        Me.AllRadio.Size = New System.Drawing.Size(235, 17)
        Me.AllRadio.TabIndex = 0
        Me.AllRadio.TabStop = True
        Me.AllRadio.Text = "Todas"
        Me.AllRadio.UseVisualStyleBackColor = True
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(3, 9)
        Me.HintLabel.Name = "lblPorc"
        Me.HintLabel.Size = New System.Drawing.Size(470, 15)
        Me.HintLabel.TabIndex = 0
        Me.HintLabel.Text = "Aplicar comisiones a:"
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "toolMenu"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(795, 25)
        Me.ToolStrip.TabIndex = 12
        '
        'frm_rDetalleVentasComision
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(795, 429)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_rDetalleVentasComision"
        Me.ShowInTaskbar = False
        Me.Text = "frm_rDetalleVentasComision"
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        Me.ListPanel.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents GridTitle As System.Windows.Forms.Label
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents SellerList As System.Windows.Forms.ListBox
    Friend WithEvents ListTitle As System.Windows.Forms.Label
    Friend WithEvents DetailGrid As objCaptura.Captura
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents UnpaidRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents HintLabel As System.Windows.Forms.Label
End Class
