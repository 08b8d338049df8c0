<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormaPago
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
        Me.RightPanel = New System.Windows.Forms.Panel
        Me.ContentPanel5 = New System.Windows.Forms.Panel
        Me.PrimaryListView = New System.Windows.Forms.ListView
        Me.PrimaryColumn = New System.Windows.Forms.ColumnHeader
        Me.BudgetCheckBox = New System.Windows.Forms.CheckBox
        Me.PurchasesCheckBox = New System.Windows.Forms.CheckBox
        Me.SalesCheckBox = New System.Windows.Forms.CheckBox
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.CheckOptionsLabel = New System.Windows.Forms.Label
        Me.NameLabel = New System.Windows.Forms.Label
        Me.SecondaryPanel = New System.Windows.Forms.Panel
        Me.MoveDownButton = New System.Windows.Forms.Button
        Me.MoveUpButton = New System.Windows.Forms.Button
        Me.SecondaryListView = New System.Windows.Forms.ListView
        Me.SecondaryColumn = New System.Windows.Forms.ColumnHeader
        Me.SecondaryLabel = New System.Windows.Forms.Label
        Me.AddSecondaryButton = New System.Windows.Forms.Button
        Me.RemoveSecondaryButton = New System.Windows.Forms.Button
        Me.EditorPanel = New System.Windows.Forms.Panel
        Me.ConfigEditor = New DrataLor.ocxConfigFormaPago
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.RightPanel.SuspendLayout()
        Me.ContentPanel5.SuspendLayout()
        Me.SecondaryPanel.SuspendLayout()
        Me.EditorPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.SystemColors.Control
        Me.RightPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RightPanel.Controls.Add(Me.ContentPanel5)
        Me.RightPanel.Location = New System.Drawing.Point(622, 98)
        Me.RightPanel.Name = StringResolver.Decode(-2072616424)
        Me.RightPanel.Size = New System.Drawing.Size(170, 122)
        Me.RightPanel.TabIndex = 2
        '
        'ContentPanel5
        '
        Me.ContentPanel5.AutoScroll = True
        Me.ContentPanel5.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel5.Controls.Add(Me.PrimaryListView)
        Me.ContentPanel5.Controls.Add(Me.BudgetCheckBox)
        Me.ContentPanel5.Controls.Add(Me.PurchasesCheckBox)
        Me.ContentPanel5.Controls.Add(Me.SalesCheckBox)
        Me.ContentPanel5.Controls.Add(Me.RemoveButton)
        Me.ContentPanel5.Controls.Add(Me.AddButton)
        Me.ContentPanel5.Controls.Add(Me.NameTextBox)
        Me.ContentPanel5.Controls.Add(Me.CheckOptionsLabel)
        Me.ContentPanel5.Controls.Add(Me.NameLabel)
        Me.ContentPanel5.Controls.Add(Me.SecondaryPanel)
        Me.ContentPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel5.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel5.Name = "GroupBox1"
        Me.ContentPanel5.Size = New System.Drawing.Size(168, 120)
        Me.ContentPanel5.TabIndex = 0
        '
        'PrimaryListView
        '
        Me.PrimaryListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.PrimaryColumn})
        Me.PrimaryListView.FullRowSelect = True
        Me.PrimaryListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.PrimaryListView.HideSelection = False
        Me.PrimaryListView.Location = New System.Drawing.Point(207, 84)
        Me.PrimaryListView.MultiSelect = False
        Me.PrimaryListView.Name = "lstLista"
        Me.PrimaryListView.Size = New System.Drawing.Size(339, 96)
        Me.PrimaryListView.TabIndex = 5
        Me.PrimaryListView.UseCompatibleStateImageBehavior = False
        Me.PrimaryListView.View = System.Windows.Forms.View.Details
        '
        'PrimaryColumn
        '
        Me.PrimaryColumn.Width = 300
        '
        'BudgetCheckBox
        '
        Me.BudgetCheckBox.AutoSize = True
        Me.BudgetCheckBox.Location = New System.Drawing.Point(207, 61)
        Me.BudgetCheckBox.Name = "chkVentas"
        Me.BudgetCheckBox.Size = New System.Drawing.Size(138, 17)
        Me.BudgetCheckBox.TabIndex = 4
        Me.BudgetCheckBox.Tag = "1¿"
        Me.BudgetCheckBox.Text = "Utilizado para Ventas"
        Me.BudgetCheckBox.UseVisualStyleBackColor = True
        Me.BudgetCheckBox.Visible = False
        '
        'PurchasesCheckBox
        '
        Me.PurchasesCheckBox.AutoSize = True
        Me.PurchasesCheckBox.Location = New System.Drawing.Point(383, 61)
        Me.PurchasesCheckBox.Name = "chkCompras"
        Me.PurchasesCheckBox.Size = New System.Drawing.Size(115, 17)
        Me.PurchasesCheckBox.TabIndex = 3
        Me.PurchasesCheckBox.Tag = "2¿"
        Me.PurchasesCheckBox.Text = "Utilizado Compras"
        Me.PurchasesCheckBox.UseVisualStyleBackColor = True
        Me.PurchasesCheckBox.Visible = False
        '
        'SalesCheckBox
        '
        Me.SalesCheckBox.AutoSize = True
        Me.SalesCheckBox.Location = New System.Drawing.Point(207, 38)
        Me.SalesCheckBox.Name = "chkPresupuesto"
        Me.SalesCheckBox.Size = New System.Drawing.Size(107, 17)
        Me.SalesCheckBox.TabIndex = 2
        Me.SalesCheckBox.Tag = "3¿"
        Me.SalesCheckBox.Text = "Presupuestable"
        Me.SalesCheckBox.UseVisualStyleBackColor = True
        Me.SalesCheckBox.Visible = False
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Location = New System.Drawing.Point(552, 106)
        Me.RemoveButton.Name = "btnSubir1"
        Me.RemoveButton.Size = New System.Drawing.Size(27, 23)
        Me.RemoveButton.TabIndex = 7
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.Location = New System.Drawing.Point(552, 84)
        Me.AddButton.Name = "btnBajar1"
        Me.AddButton.Size = New System.Drawing.Size(27, 23)
        Me.AddButton.TabIndex = 6
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(207, 12)
        Me.NameTextBox.Name = "txtN1"
        Me.NameTextBox.Size = New System.Drawing.Size(452, 20)
        Me.NameTextBox.TabIndex = 0
        Me.NameTextBox.Tag = "4¿"
        '
        'CheckOptionsLabel
        '
        Me.CheckOptionsLabel.Location = New System.Drawing.Point(41, 84)
        Me.CheckOptionsLabel.Name = "lblFormaPago"
        Me.CheckOptionsLabel.Size = New System.Drawing.Size(160, 67)
        Me.CheckOptionsLabel.TabIndex = 0
        Me.CheckOptionsLabel.Text = "5¿"
        Me.CheckOptionsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(18, 15)
        Me.NameLabel.Name = "lblNombre1"
        Me.NameLabel.Size = New System.Drawing.Size(188, 13)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "6¿"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondaryPanel
        '
        Me.SecondaryPanel.Controls.Add(Me.MoveDownButton)
        Me.SecondaryPanel.Controls.Add(Me.MoveUpButton)
        Me.SecondaryPanel.Controls.Add(Me.SecondaryListView)
        Me.SecondaryPanel.Controls.Add(Me.SecondaryLabel)
        Me.SecondaryPanel.Controls.Add(Me.AddSecondaryButton)
        Me.SecondaryPanel.Controls.Add(Me.RemoveSecondaryButton)
        Me.SecondaryPanel.Location = New System.Drawing.Point(3, 186)
        Me.SecondaryPanel.Name = "pnlDetalle"
        Me.SecondaryPanel.Size = New System.Drawing.Size(600, 100)
        Me.SecondaryPanel.TabIndex = 8
        Me.SecondaryPanel.Visible = False
        '
        'MoveDownButton
        '
        Me.MoveDownButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveDownButton.Location = New System.Drawing.Point(549, 76)
        Me.MoveDownButton.Name = "btnBajar2"
        Me.MoveDownButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveDownButton.TabIndex = 4
        Me.MoveDownButton.UseVisualStyleBackColor = False
        '
        'MoveUpButton
        '
        Me.MoveUpButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveUpButton.Location = New System.Drawing.Point(549, 52)
        Me.MoveUpButton.Name = "btnSubir2"
        Me.MoveUpButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveUpButton.TabIndex = 3
        Me.MoveUpButton.UseVisualStyleBackColor = False
        '
        'SecondaryListView
        '
        Me.SecondaryListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.SecondaryColumn})
        Me.SecondaryListView.FullRowSelect = True
        Me.SecondaryListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.SecondaryListView.HideSelection = False
        Me.SecondaryListView.Location = New System.Drawing.Point(204, 1)
        Me.SecondaryListView.MultiSelect = False
        Me.SecondaryListView.Name = "lstListaR"
        Me.SecondaryListView.Size = New System.Drawing.Size(339, 96)
        Me.SecondaryListView.TabIndex = 0
        Me.SecondaryListView.UseCompatibleStateImageBehavior = False
        Me.SecondaryListView.View = System.Windows.Forms.View.Details
        '
        'SecondaryColumn
        '
        Me.SecondaryColumn.Width = 300
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.Location = New System.Drawing.Point(38, 1)
        Me.SecondaryLabel.Name = "lblReferencia"
        Me.SecondaryLabel.Size = New System.Drawing.Size(160, 67)
        Me.SecondaryLabel.TabIndex = 0
        Me.SecondaryLabel.Text = "30¿"
        Me.SecondaryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AddSecondaryButton
        '
        Me.AddSecondaryButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddSecondaryButton.Location = New System.Drawing.Point(549, 1)
        Me.AddSecondaryButton.Name = "btnMas2"
        Me.AddSecondaryButton.Size = New System.Drawing.Size(27, 23)
        Me.AddSecondaryButton.TabIndex = 1
        Me.AddSecondaryButton.UseVisualStyleBackColor = False
        '
        'RemoveSecondaryButton
        '
        Me.RemoveSecondaryButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveSecondaryButton.Location = New System.Drawing.Point(549, 23)
        Me.RemoveSecondaryButton.Name = "btnMenos2"
        Me.RemoveSecondaryButton.Size = New System.Drawing.Size(27, 23)
        Me.RemoveSecondaryButton.TabIndex = 2
        Me.RemoveSecondaryButton.UseVisualStyleBackColor = False
        '
        'EditorPanel
        '
        Me.EditorPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EditorPanel.Controls.Add(Me.ConfigEditor)
        Me.EditorPanel.Location = New System.Drawing.Point(12, 114)
        Me.EditorPanel.Name = StringResolver.Decode(-2072617860)
        Me.EditorPanel.Size = New System.Drawing.Size(759, 315)
        Me.EditorPanel.TabIndex = 3
        '
        'ConfigEditor
        '
        Me.ConfigEditor.BackColor = System.Drawing.Color.White
        Me.ConfigEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConfigEditor.Location = New System.Drawing.Point(0, 0)
        Me.ConfigEditor.Name = "ucConfig"
        Me.ConfigEditor.Size = New System.Drawing.Size(757, 313)
        Me.ConfigEditor.TabIndex = 0
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "tstBarra"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(820, 25)
        Me.ToolStrip.TabIndex = 4
        '
        'frmFormaPago
        '
        Me.ClientSize = New System.Drawing.Size(820, 523)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.EditorPanel)
        Me.Controls.Add(Me.RightPanel)
        Me.Name = "frmFormaPago"
        Me.Controls.SetChildIndex(Me.RightPanel, 0)
        Me.Controls.SetChildIndex(Me.EditorPanel, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip, 0)
        Me.RightPanel.ResumeLayout(False)
        Me.ContentPanel5.ResumeLayout(False)
        Me.ContentPanel5.PerformLayout()
        Me.SecondaryPanel.ResumeLayout(False)
        Me.EditorPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel5 As System.Windows.Forms.Panel
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CheckOptionsLabel As System.Windows.Forms.Label
    Friend WithEvents PurchasesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SalesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EditorPanel As System.Windows.Forms.Panel
    Friend WithEvents PrimaryListView As System.Windows.Forms.ListView
    Friend WithEvents PrimaryColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents BudgetCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ConfigEditor As DrataLor.ocxConfigFormaPago
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SecondaryListView As System.Windows.Forms.ListView
    Friend WithEvents SecondaryColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents RemoveSecondaryButton As System.Windows.Forms.Button
    Friend WithEvents AddSecondaryButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryPanel As System.Windows.Forms.Panel
    Friend WithEvents MoveDownButton As System.Windows.Forms.Button
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button

End Class
