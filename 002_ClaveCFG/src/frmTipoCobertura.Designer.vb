<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoCobertura
    Inherits frmDatos

    'Form irá a reemplazar a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OuterPanel = New System.Windows.Forms.Panel
        Me.ScrollPanel = New System.Windows.Forms.Panel
        Me.DescriptionBox = New System.Windows.Forms.TextBox
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.CodeBox = New System.Windows.Forms.TextBox
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.DetailPanel = New System.Windows.Forms.Panel
        Me.RightPanel = New System.Windows.Forms.Panel
        Me.RightGrid = New WorkflowPanel
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.LeftGrid = New WorkflowPanel
        Me.Tabs = New objFichas.Fichas
        Me.OuterPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterPanel
        '
        Me.OuterPanel.BackColor = System.Drawing.SystemColors.Control
        Me.OuterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OuterPanel.Controls.Add(Me.ScrollPanel)
        Me.OuterPanel.Location = New System.Drawing.Point(41, 101)
        Me.OuterPanel.Name = StringResolver.Decode(-2072616424)
        Me.OuterPanel.Size = New System.Drawing.Size(596, 178)
        Me.OuterPanel.TabIndex = 2
        '
        'ScrollPanel
        '
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ScrollPanel.Controls.Add(Me.DescriptionBox)
        Me.ScrollPanel.Controls.Add(Me.DescriptionLabel)
        Me.ScrollPanel.Controls.Add(Me.CodeBox)
        Me.ScrollPanel.Controls.Add(Me.CodeLabel)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollPanel.Name = "pFondoCuerpo"
        Me.ScrollPanel.Size = New System.Drawing.Size(594, 176)
        Me.ScrollPanel.TabIndex = 0
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Location = New System.Drawing.Point(213, 32)
        Me.DescriptionBox.Name = "txtNumeroCobertura"
        Me.DescriptionBox.Size = New System.Drawing.Size(339, 20)
        Me.DescriptionBox.TabIndex = 1
        Me.DescriptionBox.Tag = "NUMERO"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 31)
        Me.DescriptionLabel.Name = "lblNumeroCobertura"
        Me.DescriptionLabel.Size = New System.Drawing.Size(204, 20)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "NUMERO"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeBox
        '
        Me.CodeBox.Location = New System.Drawing.Point(213, 6)
        Me.CodeBox.Name = "txtDescripcion"
        Me.CodeBox.Size = New System.Drawing.Size(339, 20)
        Me.CodeBox.TabIndex = 0
        Me.CodeBox.Tag = "DESCRIPCION;1"
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(32, 9)
        Me.CodeLabel.Name = "lblDescripcion"
        Me.CodeLabel.Size = New System.Drawing.Size(175, 13)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = "DESCRIPCION"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 27)
        Me.ToolBar.Name = "toolConfiguracion"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(726, 25)
        Me.ToolBar.TabIndex = 3
        '
        'DetailPanel
        '
        Me.DetailPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel.Controls.Add(Me.RightPanel)
        Me.DetailPanel.Controls.Add(Me.LeftPanel)
        Me.DetailPanel.Controls.Add(Me.Tabs)
        Me.DetailPanel.Location = New System.Drawing.Point(107, 269)
        Me.DetailPanel.Name = StringResolver.Decode(-2072617860)
        Me.DetailPanel.Size = New System.Drawing.Size(583, 324)
        Me.DetailPanel.TabIndex = 7
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.RightGrid)
        Me.RightPanel.Location = New System.Drawing.Point(394, 53)
        Me.RightPanel.Name = "pGuardar"
        Me.RightPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.RightPanel.Size = New System.Drawing.Size(135, 45)
        Me.RightPanel.TabIndex = 5
        '
        'RightGrid
        '
        Me.RightGrid.BackColor = System.Drawing.SystemColors.Window
        Me.RightGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightGrid.Location = New System.Drawing.Point(10, 10)
        Me.RightGrid.Name = "pBotonesGuardar"
        Me.RightGrid.Size = New System.Drawing.Size(115, 25)
        Me.RightGrid.TabIndex = 1
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.LeftGrid)
        Me.LeftPanel.Location = New System.Drawing.Point(198, 43)
        Me.LeftPanel.Name = "PanelGuardarAceptar"
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.LeftPanel.Size = New System.Drawing.Size(135, 45)
        Me.LeftPanel.TabIndex = 4
        '
        'LeftGrid
        '
        Me.LeftGrid.BackColor = System.Drawing.SystemColors.Window
        Me.LeftGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftGrid.Location = New System.Drawing.Point(10, 10)
        Me.LeftGrid.Name = "PanelGuardarCancelar"
        Me.LeftGrid.Size = New System.Drawing.Size(115, 25)
        Me.LeftGrid.TabIndex = 0
        '
        'Tabs
        '
        Me.Tabs.BackColor = System.Drawing.Color.White
        Me.Tabs.Dibujar = False
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Left
        Me.Tabs.Location = New System.Drawing.Point(0, 0)
        Me.Tabs.Name = "Ficha"
        Me.Tabs.Size = New System.Drawing.Size(140, 322)
        Me.Tabs.TabIndex = 3
        '
        'frmTipoCobertura
        '
        Me.ClientSize = New System.Drawing.Size(726, 342)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.OuterPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTipoCobertura"
        Me.Controls.SetChildIndex(Me.OuterPanel, 0)
        Me.Controls.SetChildIndex(Me.ToolBar, 0)
        Me.Controls.SetChildIndex(Me.DetailPanel, 0)
        Me.OuterPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.ScrollPanel.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OuterPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents RightGrid As WorkflowPanel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftGrid As WorkflowPanel
    Friend WithEvents Tabs As objFichas.Fichas

End Class
