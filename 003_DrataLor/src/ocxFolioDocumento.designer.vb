<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxFolioDocumento
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.FolioCaption = New System.Windows.Forms.Label
        Me.FolioLabel = New System.Windows.Forms.Label
        Me.SerieCaption = New System.Windows.Forms.Label
        Me.SerieLabel = New System.Windows.Forms.Label
        Me.FolioMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ReceiptButton = New System.Windows.Forms.Button
        Me.SubTypeLabel = New System.Windows.Forms.Label
        Me.ShipmentStatusLabel = New System.Windows.Forms.Label
        Me.StepStatusLabel = New System.Windows.Forms.Label
        Me.SatPanel = New System.Windows.Forms.Panel
        Me.SatTextBox = New System.Windows.Forms.TextBox
        Me.LayoutPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.SatPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutPanel
        '
        Me.LayoutPanel.AutoSize = True
        Me.LayoutPanel.ColumnCount = 2
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.LayoutPanel.Controls.Add(Me.FolioCaption, 1, 1)
        Me.LayoutPanel.Controls.Add(Me.FolioLabel, 1, 0)
        Me.LayoutPanel.Controls.Add(Me.SerieCaption, 0, 1)
        Me.LayoutPanel.Controls.Add(Me.SerieLabel, 0, 0)
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.LayoutPanel.Name = "TableLayoutPanel1"
        Me.LayoutPanel.RowCount = 2
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.LayoutPanel.Size = New System.Drawing.Size(159, 35)
        Me.LayoutPanel.TabIndex = 0
        '
        'FolioCaption
        '
        Me.FolioCaption.AutoSize = True
        Me.FolioCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.FolioCaption.Location = New System.Drawing.Point(65, 22)
        Me.FolioCaption.Margin = New System.Windows.Forms.Padding(0)
        Me.FolioCaption.Name = "Label3"
        Me.FolioCaption.Size = New System.Drawing.Size(94, 13)
        Me.FolioCaption.TabIndex = 3
        Me.FolioCaption.Text = "0000000000"
        Me.FolioCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FolioLabel
        '
        Me.FolioLabel.AutoSize = True
        Me.FolioLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FolioLabel.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolioLabel.ForeColor = System.Drawing.Color.Red
        Me.FolioLabel.Location = New System.Drawing.Point(65, 0)
        Me.FolioLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FolioLabel.Name = "Label1"
        Me.FolioLabel.Size = New System.Drawing.Size(94, 22)
        Me.FolioLabel.TabIndex = 1
        Me.FolioLabel.Text = "0000"
        Me.FolioLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SerieCaption
        '
        Me.SerieCaption.AutoSize = True
        Me.SerieCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SerieCaption.Location = New System.Drawing.Point(0, 22)
        Me.SerieCaption.Margin = New System.Windows.Forms.Padding(0)
        Me.SerieCaption.Name = "Label5"
        Me.SerieCaption.Size = New System.Drawing.Size(65, 13)
        Me.SerieCaption.TabIndex = 2
        Me.SerieCaption.Text = "Número:"
        Me.SerieCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SerieLabel
        '
        Me.SerieLabel.AutoSize = True
        Me.SerieLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SerieLabel.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SerieLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SerieLabel.Location = New System.Drawing.Point(0, 0)
        Me.SerieLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SerieLabel.Name = "Label6"
        Me.SerieLabel.Size = New System.Drawing.Size(65, 22)
        Me.SerieLabel.TabIndex = 0
        Me.SerieLabel.Text = "SERIE:"
        Me.SerieLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FolioMenu
        '
        Me.FolioMenu.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FolioMenu.Name = "Menu2"
        Me.FolioMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FolioMenu.ShowImageMargin = False
        Me.FolioMenu.ShowItemToolTips = False
        Me.FolioMenu.Size = New System.Drawing.Size(36, 4)
        '
        'StatusLabel
        '
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(0, 87)
        Me.StatusLabel.Name = "lblEstado"
        Me.StatusLabel.Size = New System.Drawing.Size(159, 16)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = "0"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.StatusLabel.Visible = False
        '
        'MainPanel
        '
        Me.MainPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainPanel.Controls.Add(Me.ReceiptButton)
        Me.MainPanel.Controls.Add(Me.SubTypeLabel)
        Me.MainPanel.Controls.Add(Me.ShipmentStatusLabel)
        Me.MainPanel.Controls.Add(Me.StatusLabel)
        Me.MainPanel.Controls.Add(Me.StepStatusLabel)
        Me.MainPanel.Controls.Add(Me.SatPanel)
        Me.MainPanel.Controls.Add(Me.LayoutPanel)
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.MainPanel.Name = "Panel2"
        Me.MainPanel.Size = New System.Drawing.Size(159, 201)
        Me.MainPanel.TabIndex = 2
        '
        'ReceiptButton
        '
        Me.ReceiptButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.ReceiptButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReceiptButton.Location = New System.Drawing.Point(0, 139)
        Me.ReceiptButton.Name = "Button1"
        Me.ReceiptButton.Size = New System.Drawing.Size(159, 23)
        Me.ReceiptButton.TabIndex = 8
        Me.ReceiptButton.Text = "Ver acuse"
        Me.ReceiptButton.UseVisualStyleBackColor = True
        Me.ReceiptButton.Visible = False
        '
        'SubTypeLabel
        '
        Me.SubTypeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SubTypeLabel.Font = New System.Drawing.Font("Arial", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTypeLabel.Location = New System.Drawing.Point(0, 119)
        Me.SubTypeLabel.Name = "Label2"
        Me.SubTypeLabel.Size = New System.Drawing.Size(159, 20)
        Me.SubTypeLabel.TabIndex = 4
        Me.SubTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SubTypeLabel.Visible = False
        '
        'ShipmentStatusLabel
        '
        Me.ShipmentStatusLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ShipmentStatusLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShipmentStatusLabel.Location = New System.Drawing.Point(0, 103)
        Me.ShipmentStatusLabel.Name = "Label12"
        Me.ShipmentStatusLabel.Size = New System.Drawing.Size(159, 16)
        Me.ShipmentStatusLabel.TabIndex = 6
        Me.ShipmentStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ShipmentStatusLabel.Visible = False
        '
        'StepStatusLabel
        '
        Me.StepStatusLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.StepStatusLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StepStatusLabel.Location = New System.Drawing.Point(0, 71)
        Me.StepStatusLabel.Name = "Label4"
        Me.StepStatusLabel.Size = New System.Drawing.Size(159, 16)
        Me.StepStatusLabel.TabIndex = 5
        Me.StepStatusLabel.Text = "0"
        Me.StepStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.StepStatusLabel.Visible = False
        '
        'SatPanel
        '
        Me.SatPanel.AutoSize = True
        Me.SatPanel.Controls.Add(Me.SatTextBox)
        Me.SatPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SatPanel.Location = New System.Drawing.Point(0, 35)
        Me.SatPanel.Name = "Panel1"
        Me.SatPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.SatPanel.Size = New System.Drawing.Size(159, 36)
        Me.SatPanel.TabIndex = 10
        Me.SatPanel.Visible = False
        '
        'SatTextBox
        '
        Me.SatTextBox.BackColor = System.Drawing.Color.White
        Me.SatTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SatTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SatTextBox.Location = New System.Drawing.Point(2, 2)
        Me.SatTextBox.Multiline = True
        Me.SatTextBox.Name = "txtSolicitante"
        Me.SatTextBox.ReadOnly = True
        Me.SatTextBox.Size = New System.Drawing.Size(155, 32)
        Me.SatTextBox.TabIndex = 10
        Me.SatTextBox.TabStop = False
        Me.SatTextBox.Text = "SAT"
        Me.SatTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ocxFolioDocumento
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.MainPanel)
        Me.MinimumSize = New System.Drawing.Size(0, 82)
        Me.Name = "ocxFolioDocumento"
        Me.Size = New System.Drawing.Size(472, 242)
        Me.LayoutPanel.ResumeLayout(False)
        Me.LayoutPanel.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.SatPanel.ResumeLayout(False)
        Me.SatPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FolioCaption As System.Windows.Forms.Label
    Friend WithEvents FolioLabel As System.Windows.Forms.Label
    Friend WithEvents SerieCaption As System.Windows.Forms.Label
    Friend WithEvents SerieLabel As System.Windows.Forms.Label
    Friend WithEvents FolioMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents SubTypeLabel As System.Windows.Forms.Label
    Friend WithEvents ShipmentStatusLabel As System.Windows.Forms.Label
    Friend WithEvents StepStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ReceiptButton As System.Windows.Forms.Button
    Friend WithEvents SatPanel As System.Windows.Forms.Panel
    Friend WithEvents SatTextBox As System.Windows.Forms.TextBox
End Class
