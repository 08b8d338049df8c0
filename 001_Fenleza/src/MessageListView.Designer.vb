<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageListView
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MessageGrid As System.Windows.Forms.DataGridView
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents SeparatorPanel As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As New System.Windows.Forms.DataGridViewCellStyle()
        Me.MessageGrid = New System.Windows.Forms.DataGridView()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.SeparatorPanel = New System.Windows.Forms.Panel()
        CType(Me.MessageGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MessageGrid
        '
        Me.MessageGrid.AllowUserToAddRows = False
        Me.MessageGrid.AllowUserToDeleteRows = False
        Me.MessageGrid.AllowUserToResizeRows = False
        Me.MessageGrid.BackgroundColor = System.Drawing.Color.White
        Me.MessageGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MessageGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.MessageGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MessageGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.MessageGrid.ColumnHeadersHeight = 33
        Me.MessageGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.MessageGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MessageGrid.EnableHeadersVisualStyles = False
        Me.MessageGrid.Location = New System.Drawing.Point(0, 65)
        Me.MessageGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.MessageGrid.Name = "MessageGrid"
        Me.MessageGrid.RowHeadersVisible = False
        Me.MessageGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.MessageGrid.RowTemplate.Height = 18
        Me.MessageGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MessageGrid.ShowCellToolTips = False
        Me.MessageGrid.ShowEditingIcon = False
        Me.MessageGrid.Size = New System.Drawing.Size(796, 203)
        Me.MessageGrid.TabIndex = 11
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(796, 25)
        Me.ToolBar.TabIndex = 12
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.StatusPanel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 269)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(796, 25)
        Me.FooterPanel.TabIndex = 17
        '
        'StatusPanel
        '
        Me.StatusPanel.Controls.Add(Me.CountLabel)
        Me.StatusPanel.Controls.Add(Me.CaptionLabel)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusPanel.Location = New System.Drawing.Point(0, 0)
        Me.StatusPanel.Name = "StatusPanel"
        Me.StatusPanel.Size = New System.Drawing.Size(796, 25)
        Me.StatusPanel.TabIndex = 5
        '
        'CountLabel
        '
        Me.CountLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CountLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(122, 0)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(90, 25)
        Me.CountLabel.TabIndex = 7
        Me.CountLabel.Text = "0000000"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CaptionLabel.Location = New System.Drawing.Point(0, 0)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(122, 25)
        Me.CaptionLabel.TabIndex = 4
        Me.CaptionLabel.Text = "XXX contenidos"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 25)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Size = New System.Drawing.Size(796, 40)
        Me.SearchBox.TabIndex = 18
        '
        'SeparatorPanel
        '
        Me.SeparatorPanel.BackColor = System.Drawing.Color.Black
        Me.SeparatorPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SeparatorPanel.Location = New System.Drawing.Point(0, 268)
        Me.SeparatorPanel.Name = "SeparatorPanel"
        Me.SeparatorPanel.Size = New System.Drawing.Size(796, 1)
        Me.SeparatorPanel.TabIndex = 40
        '
        'MessageListView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MessageGrid)
        Me.Controls.Add(Me.SeparatorPanel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.DoubleBuffered = True
        Me.Name = "MessageListView"
        Me.Size = New System.Drawing.Size(796, 294)
        CType(Me.MessageGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.StatusPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
