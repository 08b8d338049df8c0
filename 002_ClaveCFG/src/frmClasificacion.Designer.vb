<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClasificacion
    Inherits frmDatos

    Private components As System.ComponentModel.IContainer
    Friend WithEvents RootPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel3 As System.Windows.Forms.Panel
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents SubtypeLabel As System.Windows.Forms.Label
    Friend WithEvents SubtypeListBox As System.Windows.Forms.ListBox
    Friend WithEvents SubtypePanel As System.Windows.Forms.Panel
    Friend WithEvents IdentityPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents TypePanel As System.Windows.Forms.Panel
    Friend WithEvents TypeListBox As System.Windows.Forms.ListBox
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents EnabledCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NameRowPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents ColorButton As System.Windows.Forms.Button
    Friend WithEvents ColorLabel As System.Windows.Forms.Label
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents FiscalCatalog As DrataLor.ocxCatalogoFiscal
    Friend WithEvents FiscalCodeLabel As System.Windows.Forms.Label

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RootPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel3 = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.ColorButton = New System.Windows.Forms.Button()
        Me.ColorLabel = New System.Windows.Forms.Label()
        Me.TypePanel = New System.Windows.Forms.Panel()
        Me.TypeListBox = New System.Windows.Forms.ListBox()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.SubtypePanel = New System.Windows.Forms.Panel()
        Me.SubtypeListBox = New System.Windows.Forms.ListBox()
        Me.SubtypeLabel = New System.Windows.Forms.Label()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.NameRowPanel = New System.Windows.Forms.Panel()
        Me.EnabledCheckBox = New System.Windows.Forms.CheckBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.IdentityPanel = New System.Windows.Forms.Panel()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.FiscalCatalog = New DrataLor.ocxCatalogoFiscal()
        Me.FiscalCodeLabel = New System.Windows.Forms.Label()
        Me.RootPanel.SuspendLayout()
        Me.ContentPanel3.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.TypePanel.SuspendLayout()
        Me.SubtypePanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.NameRowPanel.SuspendLayout()
        Me.IdentityPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RootPanel
        '
        Me.RootPanel.BackColor = System.Drawing.SystemColors.Control
        Me.RootPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RootPanel.Controls.Add(Me.ContentPanel3)
        Me.RootPanel.Location = New System.Drawing.Point(135, 63)
        Me.RootPanel.Name = StringResolver.Decode(-2072616424)
        Me.RootPanel.Size = New System.Drawing.Size(587, 352)
        Me.RootPanel.TabIndex = 0
        '
        'ContentPanel3
        '
        Me.ContentPanel3.AutoScroll = True
        Me.ContentPanel3.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel3.Controls.Add(Me.FooterPanel)
        Me.ContentPanel3.Controls.Add(Me.TypePanel)
        Me.ContentPanel3.Controls.Add(Me.SubtypePanel)
        Me.ContentPanel3.Controls.Add(Me.DetailsPanel)
        Me.ContentPanel3.Controls.Add(Me.IdentityPanel)
        Me.ContentPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel3.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel3.Name = "pnlDatos"
        Me.ContentPanel3.Size = New System.Drawing.Size(585, 350)
        Me.ContentPanel3.TabIndex = 0
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.ColorButton)
        Me.FooterPanel.Controls.Add(Me.ColorLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 361)
        Me.FooterPanel.Name = "pnlGeneral"
        Me.FooterPanel.Size = New System.Drawing.Size(568, 29)
        Me.FooterPanel.TabIndex = 4
        Me.FooterPanel.Visible = False
        '
        'ColorButton
        '
        Me.ColorButton.BackColor = System.Drawing.Color.White
        Me.ColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColorButton.Location = New System.Drawing.Point(168, 3)
        Me.ColorButton.Name = "btnGeneral"
        Me.ColorButton.Size = New System.Drawing.Size(145, 23)
        Me.ColorButton.TabIndex = 1
        Me.ColorButton.UseVisualStyleBackColor = False
        '
        'ColorLabel
        '
        Me.ColorLabel.AutoSize = True
        Me.ColorLabel.Location = New System.Drawing.Point(45, 6)
        Me.ColorLabel.Name = "lblGeneral"
        Me.ColorLabel.Size = New System.Drawing.Size(118, 13)
        Me.ColorLabel.TabIndex = 0
        Me.ColorLabel.Text = "Campos Generales"
        '
        'TypePanel
        '
        Me.TypePanel.Controls.Add(Me.TypeListBox)
        Me.TypePanel.Controls.Add(Me.TypeLabel)
        Me.TypePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypePanel.Location = New System.Drawing.Point(0, 237)
        Me.TypePanel.Name = "pnlAux2"
        Me.TypePanel.Size = New System.Drawing.Size(568, 124)
        Me.TypePanel.TabIndex = 3
        Me.TypePanel.Visible = False
        '
        'TypeListBox
        '
        Me.TypeListBox.FormattingEnabled = True
        Me.TypeListBox.Location = New System.Drawing.Point(169, 0)
        Me.TypeListBox.Name = "lstAuxiliar1"
        Me.TypeListBox.Size = New System.Drawing.Size(339, 121)
        Me.TypeListBox.TabIndex = 0
        Me.TypeListBox.Tag = "GRUPO"
        '
        'TypeLabel
        '
        Me.TypeLabel.Location = New System.Drawing.Point(3, 0)
        Me.TypeLabel.Name = "lblAuxiliar1"
        Me.TypeLabel.Size = New System.Drawing.Size(160, 15)
        Me.TypeLabel.TabIndex = 0
        Me.TypeLabel.Text = "Auxiliar 1"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SubtypePanel
        '
        Me.SubtypePanel.Controls.Add(Me.SubtypeListBox)
        Me.SubtypePanel.Controls.Add(Me.SubtypeLabel)
        Me.SubtypePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SubtypePanel.Location = New System.Drawing.Point(0, 113)
        Me.SubtypePanel.Name = "pnlAux3"
        Me.SubtypePanel.Size = New System.Drawing.Size(568, 124)
        Me.SubtypePanel.TabIndex = 2
        Me.SubtypePanel.Visible = False
        '
        'SubtypeListBox
        '
        Me.SubtypeListBox.FormattingEnabled = True
        Me.SubtypeListBox.Location = New System.Drawing.Point(169, 0)
        Me.SubtypeListBox.Name = "lstAuxiliar2"
        Me.SubtypeListBox.Size = New System.Drawing.Size(339, 121)
        Me.SubtypeListBox.TabIndex = 0
        Me.SubtypeListBox.Tag = "AUXILIAR"
        '
        'SubtypeLabel
        '
        Me.SubtypeLabel.Location = New System.Drawing.Point(3, 0)
        Me.SubtypeLabel.Name = "lblAuxiliar2"
        Me.SubtypeLabel.Size = New System.Drawing.Size(160, 15)
        Me.SubtypeLabel.TabIndex = 0
        Me.SubtypeLabel.Text = "Auxiliar 1"
        Me.SubtypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailsPanel
        '
        Me.DetailsPanel.Controls.Add(Me.NameRowPanel)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsPanel.Location = New System.Drawing.Point(0, 59)
        Me.DetailsPanel.Name = "pnlAux1"
        Me.DetailsPanel.Size = New System.Drawing.Size(568, 54)
        Me.DetailsPanel.TabIndex = 1
        '
        'NameRowPanel
        '
        Me.NameRowPanel.AutoSize = True
        Me.NameRowPanel.Controls.Add(Me.EnabledCheckBox)
        Me.NameRowPanel.Controls.Add(Me.NameTextBox)
        Me.NameRowPanel.Controls.Add(Me.NameLabel)
        Me.NameRowPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NameRowPanel.Location = New System.Drawing.Point(0, 0)
        Me.NameRowPanel.Name = "pnlAux11"
        Me.NameRowPanel.Size = New System.Drawing.Size(568, 52)
        Me.NameRowPanel.TabIndex = 0
        '
        'EnabledCheckBox
        '
        Me.EnabledCheckBox.AutoSize = True
        Me.EnabledCheckBox.Location = New System.Drawing.Point(168, 32)
        Me.EnabledCheckBox.Name = "chkEstructura"
        Me.EnabledCheckBox.Size = New System.Drawing.Size(294, 17)
        Me.EnabledCheckBox.TabIndex = 1
        Me.EnabledCheckBox.Tag = "cmpEstructura"
        Me.EnabledCheckBox.Text = "Estructura interna de la Clasificación"
        Me.EnabledCheckBox.UseVisualStyleBackColor = True
        Me.EnabledCheckBox.Visible = False
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(168, 6)
        Me.NameTextBox.Name = "txtCorto"
        Me.NameTextBox.Size = New System.Drawing.Size(339, 20)
        Me.NameTextBox.TabIndex = 0
        Me.NameTextBox.Tag = "CampoVacio"
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(3, 9)
        Me.NameLabel.Name = "lblCorto"
        Me.NameLabel.Size = New System.Drawing.Size(160, 15)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "Nombre Corto "
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'IdentityPanel
        '
        Me.IdentityPanel.AutoSize = True
        Me.IdentityPanel.Controls.Add(Me.FiscalCatalog)
        Me.IdentityPanel.Controls.Add(Me.FiscalCodeLabel)
        Me.IdentityPanel.Controls.Add(Me.CodeTextBox)
        Me.IdentityPanel.Controls.Add(Me.CodeLabel)
        Me.IdentityPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.IdentityPanel.Location = New System.Drawing.Point(0, 0)
        Me.IdentityPanel.Name = "pnlCodigo"
        Me.IdentityPanel.Size = New System.Drawing.Size(568, 59)
        Me.IdentityPanel.TabIndex = 0
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(168, 10)
        Me.CodeTextBox.Name = "txtCodigo"
        Me.CodeTextBox.Size = New System.Drawing.Size(84, 20)
        Me.CodeTextBox.TabIndex = 0
        Me.CodeTextBox.Tag = "AUXILIAR2"
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(3, 13)
        Me.CodeLabel.Name = "lblCodigo"
        Me.CodeLabel.Size = New System.Drawing.Size(160, 15)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = "Código de la Clasificación"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.ToolStrip.Name = "menuRibbon"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(676, 25)
        Me.ToolStrip.TabIndex = 3
        '
        'ColorDialog
        '
        Me.ColorDialog.AllowFullOpen = False
        Me.ColorDialog.Color = System.Drawing.Color.White
        Me.ColorDialog.FullOpen = True
        Me.ColorDialog.SolidColorOnly = True
        '
        'FiscalCatalog
        '
        Me.FiscalCatalog.CodigoFiscal = String.Empty
        Me.FiscalCatalog.Location = New System.Drawing.Point(168, 36)
        Me.FiscalCatalog.Name = "ocfPadre"
        Me.FiscalCatalog.Size = New System.Drawing.Size(77, 20)
        Me.FiscalCatalog.TabIndex = 1
        '
        'FiscalCodeLabel
        '
        Me.FiscalCodeLabel.Location = New System.Drawing.Point(2, 39)
        Me.FiscalCodeLabel.Name = "lblCodigoPadre"
        Me.FiscalCodeLabel.Size = New System.Drawing.Size(160, 15)
        Me.FiscalCodeLabel.TabIndex = 3
        Me.FiscalCodeLabel.Text = "Código"
        Me.FiscalCodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmClasificacion
        '
        Me.ClientSize = New System.Drawing.Size(676, 313)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.RootPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmClasificacion"
        Me.Controls.SetChildIndex(Me.RootPanel, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip, 0)
        Me.RootPanel.ResumeLayout(False)
        Me.ContentPanel3.ResumeLayout(False)
        Me.ContentPanel3.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.TypePanel.ResumeLayout(False)
        Me.SubtypePanel.ResumeLayout(False)
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        Me.NameRowPanel.ResumeLayout(False)
        Me.NameRowPanel.PerformLayout()
        Me.IdentityPanel.ResumeLayout(False)
        Me.IdentityPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
