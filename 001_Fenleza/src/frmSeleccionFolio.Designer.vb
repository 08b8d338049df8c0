<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeleccionFolio
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FolioGrid = New System.Windows.Forms.DataGridView()
        Me.FirstColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SecondColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ThirdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.AcceptFolioButton = New System.Windows.Forms.Button()
        Me.CancelFolioButton = New System.Windows.Forms.Button()
        Me.SecondMessageLabel = New System.Windows.Forms.Label()
        CType(Me.FolioGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FolioGrid
        '
        Me.FolioGrid.AllowUserToAddRows = False
        Me.FolioGrid.AllowUserToDeleteRows = False
        Me.FolioGrid.AllowUserToResizeRows = False
        Me.FolioGrid.BackgroundColor = System.Drawing.Color.White
        Me.FolioGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FolioGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.FolioGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.FolioGrid.ColumnHeadersHeight = 22
        Me.FolioGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FolioGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FirstColumn, Me.SecondColumn, Me.ThirdColumn})
        Me.FolioGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolioGrid.EnableHeadersVisualStyles = False
        Me.FolioGrid.Location = New System.Drawing.Point(0, 54)
        Me.FolioGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.FolioGrid.MultiSelect = False
        Me.FolioGrid.Name = StringDecoder.GetString(-943671930)
        Me.FolioGrid.ReadOnly = True
        Me.FolioGrid.RowHeadersVisible = False
        Me.FolioGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolioGrid.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.FolioGrid.RowTemplate.Height = 18
        Me.FolioGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FolioGrid.ShowCellToolTips = False
        Me.FolioGrid.ShowEditingIcon = False
        Me.FolioGrid.Size = New System.Drawing.Size(462, 119)
        Me.FolioGrid.StandardTab = True
        Me.FolioGrid.TabIndex = 0
        '
        'FirstColumn
        '
        Me.FirstColumn.HeaderText = StringDecoder.GetString(-943706135)
        Me.FirstColumn.Name = StringDecoder.GetString(-943706135)
        Me.FirstColumn.ReadOnly = True
        Me.FirstColumn.Width = 150
        '
        'SecondColumn
        '
        Me.SecondColumn.HeaderText = StringDecoder.GetString(-943673938)
        Me.SecondColumn.Name = StringDecoder.GetString(-943673936)
        Me.SecondColumn.ReadOnly = True
        '
        'ThirdColumn
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = StringDecoder.GetString(-943710070)
        Me.ThirdColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.ThirdColumn.HeaderText = StringDecoder.GetString(-943706520)
        Me.ThirdColumn.Name = StringDecoder.GetString(-943706520)
        Me.ThirdColumn.ReadOnly = True
        Me.ThirdColumn.Width = 150
        '
        'MessageLabel
        '
        Me.MessageLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MessageLabel.Location = New System.Drawing.Point(0, 0)
        Me.MessageLabel.Name = StringDecoder.GetString(-943673917)
        Me.MessageLabel.Size = New System.Drawing.Size(462, 27)
        Me.MessageLabel.TabIndex = 2
        Me.MessageLabel.Text = StringDecoder.GetString(-943673898)
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MessageLabel.Visible = False
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.AcceptFolioButton)
        Me.ButtonPanel.Controls.Add(Me.CancelFolioButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 173)
        Me.ButtonPanel.Name = StringDecoder.GetString(-943710906)
        Me.ButtonPanel.Size = New System.Drawing.Size(462, 31)
        Me.ButtonPanel.TabIndex = 1
        '
        'AcceptFolioButton
        '
        Me.AcceptFolioButton.Location = New System.Drawing.Point(303, 4)
        Me.AcceptFolioButton.Name = StringDecoder.GetString(-943674326)
        Me.AcceptFolioButton.Size = New System.Drawing.Size(75, 23)
        Me.AcceptFolioButton.TabIndex = 0
        Me.AcceptFolioButton.Text = StringDecoder.GetString(-943669588)
        Me.AcceptFolioButton.UseVisualStyleBackColor = True
        '
        'CancelFolioButton
        '
        Me.CancelFolioButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelFolioButton.Location = New System.Drawing.Point(384, 4)
        Me.CancelFolioButton.Name = StringDecoder.GetString(-943674307)
        Me.CancelFolioButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelFolioButton.TabIndex = 1
        Me.CancelFolioButton.Text = StringDecoder.GetString(-943685496)
        Me.CancelFolioButton.UseVisualStyleBackColor = True
        '
        'SecondMessageLabel
        '
        Me.SecondMessageLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondMessageLabel.Location = New System.Drawing.Point(0, 27)
        Me.SecondMessageLabel.Name = StringDecoder.GetString(-943674289)
        Me.SecondMessageLabel.Size = New System.Drawing.Size(462, 27)
        Me.SecondMessageLabel.TabIndex = 3
        Me.SecondMessageLabel.Text = StringDecoder.GetString(-943674261)
        Me.SecondMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SecondMessageLabel.Visible = False
        '
        'frmSeleccionFolio
        '
        Me.AcceptButton = Me.AcceptFolioButton
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.CancelFolioButton
        Me.ClientSize = New System.Drawing.Size(462, 204)
        Me.Controls.Add(Me.FolioGrid)
        Me.Controls.Add(Me.SecondMessageLabel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.MessageLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.GetString(-943674197)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.FolioGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FolioGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents AcceptFolioButton As System.Windows.Forms.Button
    Friend WithEvents CancelFolioButton As System.Windows.Forms.Button
    Friend WithEvents FirstColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecondColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ThirdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecondMessageLabel As System.Windows.Forms.Label
End Class
