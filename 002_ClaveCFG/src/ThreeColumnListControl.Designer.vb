<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThreeColumnListControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OuterPanel = New System.Windows.Forms.Panel
        Me.ScrollPanel = New System.Windows.Forms.Panel
        Me.ColumnsLayout = New System.Windows.Forms.TableLayoutPanel
        Me.RightColumn = New System.Windows.Forms.Panel
        Me.RightListBox = New System.Windows.Forms.ListBox
        Me.RightToolStrip = New System.Windows.Forms.ToolStrip
        Me.RightHeader = New System.Windows.Forms.Label
        Me.MiddleColumn = New System.Windows.Forms.Panel
        Me.MiddleListBox = New System.Windows.Forms.ListBox
        Me.MiddleToolStrip = New System.Windows.Forms.ToolStrip
        Me.MiddleHeader = New System.Windows.Forms.Label
        Me.LeftColumn = New System.Windows.Forms.Panel
        Me.LeftListBox = New System.Windows.Forms.ListBox
        Me.LeftToolStrip = New System.Windows.Forms.ToolStrip
        Me.LeftHeader = New System.Windows.Forms.Label
        Me.RootPanel = New System.Windows.Forms.Panel
        Me.OuterPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.ColumnsLayout.SuspendLayout()
        Me.RightColumn.SuspendLayout()
        Me.MiddleColumn.SuspendLayout()
        Me.LeftColumn.SuspendLayout()
        Me.RootPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterPanel
        '
        Me.OuterPanel.Controls.Add(Me.ScrollPanel)
        Me.OuterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuterPanel.Location = New System.Drawing.Point(10, 10)
        Me.OuterPanel.Name = "Panel5"
        Me.OuterPanel.Size = New System.Drawing.Size(828, 433)
        Me.OuterPanel.TabIndex = 4
        '
        'ScrollPanel
        '
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BackColor = System.Drawing.Color.White
        Me.ScrollPanel.Controls.Add(Me.ColumnsLayout)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollPanel.Name = "pnlContenedor"
        Me.ScrollPanel.Size = New System.Drawing.Size(828, 433)
        Me.ScrollPanel.TabIndex = 7
        '
        'ColumnsLayout
        '
        Me.ColumnsLayout.ColumnCount = 3
        Me.ColumnsLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.ColumnsLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.ColumnsLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.ColumnsLayout.Controls.Add(Me.RightColumn, 2, 0)
        Me.ColumnsLayout.Controls.Add(Me.MiddleColumn, 1, 0)
        Me.ColumnsLayout.Controls.Add(Me.LeftColumn, 0, 0)
        Me.ColumnsLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColumnsLayout.Location = New System.Drawing.Point(10, 10)
        Me.ColumnsLayout.Name = "TableLayoutPanel1"
        Me.ColumnsLayout.RowCount = 1
        Me.ColumnsLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ColumnsLayout.Size = New System.Drawing.Size(808, 413)
        Me.ColumnsLayout.TabIndex = 0
        '
        'RightColumn
        '
        Me.RightColumn.Controls.Add(Me.RightListBox)
        Me.RightColumn.Controls.Add(Me.RightToolStrip)
        Me.RightColumn.Controls.Add(Me.RightHeader)
        Me.RightColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightColumn.Location = New System.Drawing.Point(543, 3)
        Me.RightColumn.Name = "Panel3"
        Me.RightColumn.Size = New System.Drawing.Size(262, 407)
        Me.RightColumn.TabIndex = 2
        '
        'RightListBox
        '
        Me.RightListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RightListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RightListBox.FormattingEnabled = True
        Me.RightListBox.IntegralHeight = False
        Me.RightListBox.ItemHeight = 15
        Me.RightListBox.Location = New System.Drawing.Point(0, 47)
        Me.RightListBox.Name = "List1"
        Me.RightListBox.Size = New System.Drawing.Size(262, 360)
        Me.RightListBox.Sorted = True
        Me.RightListBox.TabIndex = 12
        '
        'RightToolStrip
        '
        Me.RightToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.RightToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RightToolStrip.Location = New System.Drawing.Point(0, 22)
        Me.RightToolStrip.Name = "ToolStrip1"
        Me.RightToolStrip.ShowItemToolTips = False
        Me.RightToolStrip.Size = New System.Drawing.Size(262, 25)
        Me.RightToolStrip.TabIndex = 11
        '
        'RightHeader
        '
        Me.RightHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RightHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.RightHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RightHeader.Location = New System.Drawing.Point(0, 0)
        Me.RightHeader.Name = "Label4"
        Me.RightHeader.Size = New System.Drawing.Size(262, 22)
        Me.RightHeader.TabIndex = 1
        Me.RightHeader.Text = "Caption"
        Me.RightHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MiddleColumn
        '
        Me.MiddleColumn.Controls.Add(Me.MiddleListBox)
        Me.MiddleColumn.Controls.Add(Me.MiddleToolStrip)
        Me.MiddleColumn.Controls.Add(Me.MiddleHeader)
        Me.MiddleColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MiddleColumn.Location = New System.Drawing.Point(269, 3)
        Me.MiddleColumn.Name = "Panel2"
        Me.MiddleColumn.Size = New System.Drawing.Size(268, 407)
        Me.MiddleColumn.TabIndex = 1
        '
        'MiddleListBox
        '
        Me.MiddleListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MiddleListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MiddleListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MiddleListBox.FormattingEnabled = True
        Me.MiddleListBox.IntegralHeight = False
        Me.MiddleListBox.ItemHeight = 15
        Me.MiddleListBox.Location = New System.Drawing.Point(0, 47)
        Me.MiddleListBox.Name = "List2"
        Me.MiddleListBox.Size = New System.Drawing.Size(268, 360)
        Me.MiddleListBox.Sorted = True
        Me.MiddleListBox.TabIndex = 12
        '
        'MiddleToolStrip
        '
        Me.MiddleToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MiddleToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MiddleToolStrip.Location = New System.Drawing.Point(0, 22)
        Me.MiddleToolStrip.Name = "ToolStrip2"
        Me.MiddleToolStrip.ShowItemToolTips = False
        Me.MiddleToolStrip.Size = New System.Drawing.Size(268, 25)
        Me.MiddleToolStrip.TabIndex = 11
        '
        'MiddleHeader
        '
        Me.MiddleHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MiddleHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.MiddleHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MiddleHeader.Location = New System.Drawing.Point(0, 0)
        Me.MiddleHeader.Name = "Label3"
        Me.MiddleHeader.Size = New System.Drawing.Size(268, 22)
        Me.MiddleHeader.TabIndex = 1
        Me.MiddleHeader.Text = "Caption"
        Me.MiddleHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LeftColumn
        '
        Me.LeftColumn.Controls.Add(Me.LeftListBox)
        Me.LeftColumn.Controls.Add(Me.LeftToolStrip)
        Me.LeftColumn.Controls.Add(Me.LeftHeader)
        Me.LeftColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftColumn.Location = New System.Drawing.Point(3, 3)
        Me.LeftColumn.Name = "Panel1"
        Me.LeftColumn.Size = New System.Drawing.Size(260, 407)
        Me.LeftColumn.TabIndex = 0
        '
        'LeftListBox
        '
        Me.LeftListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LeftListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeftListBox.FormattingEnabled = True
        Me.LeftListBox.IntegralHeight = False
        Me.LeftListBox.ItemHeight = 15
        Me.LeftListBox.Location = New System.Drawing.Point(0, 47)
        Me.LeftListBox.Name = "List3"
        Me.LeftListBox.Size = New System.Drawing.Size(260, 360)
        Me.LeftListBox.Sorted = True
        Me.LeftListBox.TabIndex = 11
        '
        'LeftToolStrip
        '
        Me.LeftToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.LeftToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.LeftToolStrip.Location = New System.Drawing.Point(0, 22)
        Me.LeftToolStrip.Name = "ToolStrip5"
        Me.LeftToolStrip.ShowItemToolTips = False
        Me.LeftToolStrip.Size = New System.Drawing.Size(260, 25)
        Me.LeftToolStrip.TabIndex = 10
        '
        'LeftHeader
        '
        Me.LeftHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LeftHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.LeftHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeftHeader.Location = New System.Drawing.Point(0, 0)
        Me.LeftHeader.Name = "Label1"
        Me.LeftHeader.Size = New System.Drawing.Size(260, 22)
        Me.LeftHeader.TabIndex = 0
        Me.LeftHeader.Text = "Caption"
        Me.LeftHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RootPanel
        '
        Me.RootPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RootPanel.Controls.Add(Me.OuterPanel)
        Me.RootPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RootPanel.Location = New System.Drawing.Point(0, 0)
        Me.RootPanel.Name = "Panel6"
        Me.RootPanel.Size = New System.Drawing.Size(848, 453)
        Me.RootPanel.TabIndex = 12
        '
        'Transacciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.RootPanel)
        Me.Name = "Transacciones"
        Me.Size = New System.Drawing.Size(848, 453)
        Me.OuterPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.ColumnsLayout.ResumeLayout(False)
        Me.RightColumn.ResumeLayout(False)
        Me.RightColumn.PerformLayout()
        Me.MiddleColumn.ResumeLayout(False)
        Me.MiddleColumn.PerformLayout()
        Me.LeftColumn.ResumeLayout(False)
        Me.LeftColumn.PerformLayout()
        Me.RootPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OuterPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents ColumnsLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RootPanel As System.Windows.Forms.Panel
    Friend WithEvents RightColumn As System.Windows.Forms.Panel
    Friend WithEvents RightHeader As System.Windows.Forms.Label
    Friend WithEvents MiddleColumn As System.Windows.Forms.Panel
    Friend WithEvents MiddleHeader As System.Windows.Forms.Label
    Friend WithEvents LeftColumn As System.Windows.Forms.Panel
    Friend WithEvents LeftHeader As System.Windows.Forms.Label
    Friend WithEvents RightToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents MiddleToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents LeftToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents RightListBox As System.Windows.Forms.ListBox
    Friend WithEvents MiddleListBox As System.Windows.Forms.ListBox
    Friend WithEvents LeftListBox As System.Windows.Forms.ListBox

End Class
