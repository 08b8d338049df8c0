<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMoneda
    Inherits ClaveCFG.frmDatos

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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OuterPanel = New System.Windows.Forms.Panel()
        Me.InnerPanel = New System.Windows.Forms.Panel()
        Me.CurrencyListView = New System.Windows.Forms.ListView()
        Me.DescriptionColumn = New System.Windows.Forms.ColumnHeader()
        Me.AmountInWordsLabel = New System.Windows.Forms.Label()
        Me.FechaLabel = New System.Windows.Forms.Label()
        Me.FechaCaptionLabel = New System.Windows.Forms.Label()
        Me.ImporteTextBox = New System.Windows.Forms.TextBox()
        Me.ListaLabel = New System.Windows.Forms.Label()
        Me.ImporteLabel = New System.Windows.Forms.Label()
        Me.ValorTextBox = New System.Windows.Forms.TextBox()
        Me.ValorLabel = New System.Windows.Forms.Label()
        Me.CentsNameTextBox = New System.Windows.Forms.TextBox()
        Me.CentsNameLabel = New System.Windows.Forms.Label()
        Me.PluralNameTextBox = New System.Windows.Forms.TextBox()
        Me.PluralNameLabel = New System.Windows.Forms.Label()
        Me.SingularNameTextBox = New System.Windows.Forms.TextBox()
        Me.SingularNameLabel = New System.Windows.Forms.Label()
        Me.NombreTextBox = New System.Windows.Forms.TextBox()
        Me.NombreLabel = New System.Windows.Forms.Label()
        Me.CodigoFiscalLabel = New System.Windows.Forms.Label()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.CatalogoFiscal = New DrataLor.ocxCatalogoFiscal()
        Me.OuterPanel.SuspendLayout()
        Me.InnerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterPanel
        '
        Me.OuterPanel.BackColor = System.Drawing.SystemColors.Control
        Me.OuterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OuterPanel.Controls.Add(Me.InnerPanel)
        Me.OuterPanel.Location = New System.Drawing.Point(95, 74)
        Me.OuterPanel.Name = StringResolver.Decode(-2072616424)
        Me.OuterPanel.Size = New System.Drawing.Size(587, 395)
        Me.OuterPanel.TabIndex = 1
        '
        'InnerPanel
        '
        Me.InnerPanel.AutoScroll = True
        Me.InnerPanel.BackColor = System.Drawing.SystemColors.Window
        Me.InnerPanel.Controls.Add(Me.CatalogoFiscal)
        Me.InnerPanel.Controls.Add(Me.CurrencyListView)
        Me.InnerPanel.Controls.Add(Me.AmountInWordsLabel)
        Me.InnerPanel.Controls.Add(Me.FechaLabel)
        Me.InnerPanel.Controls.Add(Me.FechaCaptionLabel)
        Me.InnerPanel.Controls.Add(Me.ImporteTextBox)
        Me.InnerPanel.Controls.Add(Me.ListaLabel)
        Me.InnerPanel.Controls.Add(Me.ImporteLabel)
        Me.InnerPanel.Controls.Add(Me.ValorTextBox)
        Me.InnerPanel.Controls.Add(Me.ValorLabel)
        Me.InnerPanel.Controls.Add(Me.CentsNameTextBox)
        Me.InnerPanel.Controls.Add(Me.CentsNameLabel)
        Me.InnerPanel.Controls.Add(Me.PluralNameTextBox)
        Me.InnerPanel.Controls.Add(Me.PluralNameLabel)
        Me.InnerPanel.Controls.Add(Me.SingularNameTextBox)
        Me.InnerPanel.Controls.Add(Me.SingularNameLabel)
        Me.InnerPanel.Controls.Add(Me.NombreTextBox)
        Me.InnerPanel.Controls.Add(Me.NombreLabel)
        Me.InnerPanel.Controls.Add(Me.CodigoFiscalLabel)
        Me.InnerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InnerPanel.Location = New System.Drawing.Point(0, 0)
        Me.InnerPanel.Name = "InnerPanel"
        Me.InnerPanel.Size = New System.Drawing.Size(585, 393)
        Me.InnerPanel.TabIndex = 0
        '
        'CurrencyListView
        '
        Me.CurrencyListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DescriptionColumn})
        Me.CurrencyListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CurrencyListView.HideSelection = False
        Me.CurrencyListView.Location = New System.Drawing.Point(169, 241)
        Me.CurrencyListView.MultiSelect = False
        Me.CurrencyListView.Name = "CurrencyListView"
        Me.CurrencyListView.Size = New System.Drawing.Size(130, 132)
        Me.CurrencyListView.TabIndex = 7
        Me.CurrencyListView.UseCompatibleStateImageBehavior = False
        Me.CurrencyListView.View = System.Windows.Forms.View.Details
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.Text = "Icono"
        '
        'AmountInWordsLabel
        '
        Me.AmountInWordsLabel.AutoSize = True
        Me.AmountInWordsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountInWordsLabel.Location = New System.Drawing.Point(169, 221)
        Me.AmountInWordsLabel.Name = "AmountInWordsLabel"
        Me.AmountInWordsLabel.Size = New System.Drawing.Size(39, 13)
        Me.AmountInWordsLabel.TabIndex = 0
        Me.AmountInWordsLabel.Text = "Icono"
        '
        'FechaLabel
        '
        Me.FechaLabel.AutoSize = True
        Me.FechaLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaLabel.Location = New System.Drawing.Point(169, 65)
        Me.FechaLabel.Name = "FechaLabel"
        Me.FechaLabel.Size = New System.Drawing.Size(50, 13)
        Me.FechaLabel.TabIndex = 0
        Me.FechaLabel.Text = "&Descripción:"
        '
        'FechaCaptionLabel
        '
        Me.FechaCaptionLabel.Location = New System.Drawing.Point(3, 65)
        Me.FechaCaptionLabel.Name = "FechaCaptionLabel"
        Me.FechaCaptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.FechaCaptionLabel.TabIndex = 0
        Me.FechaCaptionLabel.Text = "&Última Actualización:"
        Me.FechaCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImporteTextBox
        '
        Me.ImporteTextBox.Location = New System.Drawing.Point(169, 193)
        Me.ImporteTextBox.Name = "ImporteTextBox"
        Me.ImporteTextBox.Size = New System.Drawing.Size(216, 20)
        Me.ImporteTextBox.TabIndex = 6
        Me.ImporteTextBox.Tag = ""
        '
        'ListaLabel
        '
        Me.ListaLabel.Location = New System.Drawing.Point(3, 240)
        Me.ListaLabel.Name = "ListaLabel"
        Me.ListaLabel.Size = New System.Drawing.Size(160, 15)
        Me.ListaLabel.TabIndex = 0
        Me.ListaLabel.Text = "Icono"
        Me.ListaLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImporteLabel
        '
        Me.ImporteLabel.Location = New System.Drawing.Point(3, 196)
        Me.ImporteLabel.Name = "ImporteLabel"
        Me.ImporteLabel.Size = New System.Drawing.Size(160, 15)
        Me.ImporteLabel.TabIndex = 0
        Me.ImporteLabel.Text = "&Nomenclatura:"
        Me.ImporteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ValorTextBox
        '
        Me.ValorTextBox.Location = New System.Drawing.Point(169, 167)
        Me.ValorTextBox.Name = "ValorTextBox"
        Me.ValorTextBox.Size = New System.Drawing.Size(130, 20)
        Me.ValorTextBox.TabIndex = 5
        Me.ValorTextBox.Tag = ""
        '
        'ValorLabel
        '
        Me.ValorLabel.Location = New System.Drawing.Point(3, 170)
        Me.ValorLabel.Name = "ValorLabel"
        Me.ValorLabel.Size = New System.Drawing.Size(160, 15)
        Me.ValorLabel.TabIndex = 0
        Me.ValorLabel.Text = "Número de &Posiciones:"
        Me.ValorLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CentsNameTextBox
        '
        Me.CentsNameTextBox.Location = New System.Drawing.Point(169, 141)
        Me.CentsNameTextBox.Name = "CentsNameTextBox"
        Me.CentsNameTextBox.Size = New System.Drawing.Size(130, 20)
        Me.CentsNameTextBox.TabIndex = 4
        Me.CentsNameTextBox.Tag = "Vacio"
        '
        'CentsNameLabel
        '
        Me.CentsNameLabel.Location = New System.Drawing.Point(3, 144)
        Me.CentsNameLabel.Name = "CentsNameLabel"
        Me.CentsNameLabel.Size = New System.Drawing.Size(160, 15)
        Me.CentsNameLabel.TabIndex = 0
        Me.CentsNameLabel.Text = "&Simbolo:"
        Me.CentsNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PluralNameTextBox
        '
        Me.PluralNameTextBox.Location = New System.Drawing.Point(169, 115)
        Me.PluralNameTextBox.Name = "PluralNameTextBox"
        Me.PluralNameTextBox.Size = New System.Drawing.Size(130, 20)
        Me.PluralNameTextBox.TabIndex = 3
        Me.PluralNameTextBox.Tag = "Id=St_Moneda_CentPlural"
        '
        'PluralNameLabel
        '
        Me.PluralNameLabel.Location = New System.Drawing.Point(3, 118)
        Me.PluralNameLabel.Name = "PluralNameLabel"
        Me.PluralNameLabel.Size = New System.Drawing.Size(160, 15)
        Me.PluralNameLabel.TabIndex = 0
        Me.PluralNameLabel.Text = "Centésimos&Plural:"
        Me.PluralNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SingularNameTextBox
        '
        Me.SingularNameTextBox.Location = New System.Drawing.Point(169, 89)
        Me.SingularNameTextBox.Name = "SingularNameTextBox"
        Me.SingularNameTextBox.Size = New System.Drawing.Size(130, 20)
        Me.SingularNameTextBox.TabIndex = 2
        Me.SingularNameTextBox.Tag = "Id=St_Moneda_CentSingular"
        '
        'SingularNameLabel
        '
        Me.SingularNameLabel.Location = New System.Drawing.Point(3, 92)
        Me.SingularNameLabel.Name = "SingularNameLabel"
        Me.SingularNameLabel.Size = New System.Drawing.Size(160, 15)
        Me.SingularNameLabel.TabIndex = 0
        Me.SingularNameLabel.Text = "Centésimos &Singular:"
        Me.SingularNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NombreTextBox
        '
        Me.NombreTextBox.Location = New System.Drawing.Point(169, 38)
        Me.NombreTextBox.Name = "NombreTextBox"
        Me.NombreTextBox.Size = New System.Drawing.Size(339, 20)
        Me.NombreTextBox.TabIndex = 1
        Me.NombreTextBox.Tag = "Id=St_Moneda_Nombre"
        '
        'NombreLabel
        '
        Me.NombreLabel.Location = New System.Drawing.Point(3, 41)
        Me.NombreLabel.Name = "NombreLabel"
        Me.NombreLabel.Size = New System.Drawing.Size(160, 15)
        Me.NombreLabel.TabIndex = 0
        Me.NombreLabel.Text = "&Descripción:"
        Me.NombreLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodigoFiscalLabel
        '
        Me.CodigoFiscalLabel.Location = New System.Drawing.Point(3, 15)
        Me.CodigoFiscalLabel.Name = "CodigoFiscalLabel"
        Me.CodigoFiscalLabel.Size = New System.Drawing.Size(160, 15)
        Me.CodigoFiscalLabel.TabIndex = 0
        Me.CodigoFiscalLabel.Text = "&Código:"
        Me.CodigoFiscalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 27)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(777, 25)
        Me.ToolBar.TabIndex = 3
        '
        'CatalogoFiscal
        '
        Me.CatalogoFiscal.CodigoFiscal = ""
        Me.CatalogoFiscal.Location = New System.Drawing.Point(169, 12)
        Me.CatalogoFiscal.Name = "CatalogoFiscal"
        Me.CatalogoFiscal.Size = New System.Drawing.Size(77, 20)
        Me.CatalogoFiscal.TabIndex = 0
        '
        'frmMoneda
        '
        Me.ClientSize = New System.Drawing.Size(777, 465)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.OuterPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMoneda"
        Me.Controls.SetChildIndex(Me.OuterPanel, 0)
        Me.Controls.SetChildIndex(Me.ToolBar, 0)
        Me.OuterPanel.ResumeLayout(False)
        Me.InnerPanel.ResumeLayout(False)
        Me.InnerPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OuterPanel As System.Windows.Forms.Panel
    Friend WithEvents InnerPanel As System.Windows.Forms.Panel
    Friend WithEvents NombreTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NombreLabel As System.Windows.Forms.Label
    Friend WithEvents CodigoFiscalLabel As System.Windows.Forms.Label
    Friend WithEvents FechaLabel As System.Windows.Forms.Label
    Friend WithEvents FechaCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ImporteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ImporteLabel As System.Windows.Forms.Label
    Friend WithEvents PluralNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PluralNameLabel As System.Windows.Forms.Label
    Friend WithEvents SingularNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SingularNameLabel As System.Windows.Forms.Label
    Friend WithEvents CurrencyListView As System.Windows.Forms.ListView
    Friend WithEvents AmountInWordsLabel As System.Windows.Forms.Label
    Friend WithEvents ListaLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents CentsNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CentsNameLabel As System.Windows.Forms.Label
    Friend WithEvents ValorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ValorLabel As System.Windows.Forms.Label
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents CatalogoFiscal As DrataLor.ocxCatalogoFiscal
End Class
