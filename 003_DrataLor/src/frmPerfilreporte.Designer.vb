<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPerfilreporte
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PanelOne As System.Windows.Forms.Panel
    Friend WithEvents PanelTwo As System.Windows.Forms.Panel
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents GridOne As System.Windows.Forms.DataGridView
    Friend WithEvents PanelContent As System.Windows.Forms.Panel
    Friend WithEvents FichasControl As objFichas.Fichas
    Friend WithEvents PanelSidebar As System.Windows.Forms.Panel
    Friend WithEvents GridTwo As System.Windows.Forms.DataGridView

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.PanelOne = New System.Windows.Forms.Panel
        Me.GridOne = New System.Windows.Forms.DataGridView
        Me.PanelTwo = New System.Windows.Forms.Panel
        Me.GridTwo = New System.Windows.Forms.DataGridView
        Me.Toolbar = New System.Windows.Forms.ToolStrip
        Me.PanelContent = New System.Windows.Forms.Panel
        Me.PanelSidebar = New System.Windows.Forms.Panel
        Me.FichasControl = New objFichas.Fichas
        Me.PanelOne.SuspendLayout()
        CType(Me.GridOne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTwo.SuspendLayout()
        CType(Me.GridTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelContent.SuspendLayout()
        Me.PanelSidebar.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOne
        '
        Me.PanelOne.Controls.Add(Me.GridOne)
        Me.PanelOne.Location = New System.Drawing.Point(205, 42)
        Me.PanelOne.Name = ResourceStringDecoder.GetString(1884983180)
        Me.PanelOne.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelOne.Size = New System.Drawing.Size(200, 100)
        Me.PanelOne.TabIndex = 4
        '
        'GridOne
        '
        Me.GridOne.AllowUserToAddRows = False
        Me.GridOne.AllowUserToDeleteRows = False
        Me.GridOne.AllowUserToResizeRows = False
        Me.GridOne.BackgroundColor = System.Drawing.Color.White
        Me.GridOne.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridOne.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridOne.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976278), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridOne.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridOne.ColumnHeadersHeight = 33
        Me.GridOne.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridOne.ColumnHeadersVisible = False
        Me.GridOne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridOne.EnableHeadersVisualStyles = False
        Me.GridOne.Location = New System.Drawing.Point(10, 10)
        Me.GridOne.Margin = New System.Windows.Forms.Padding(10)
        Me.GridOne.MultiSelect = False
        Me.GridOne.Name = ResourceStringDecoder.GetString(1884981020)
        Me.GridOne.ReadOnly = True
        Me.GridOne.RowHeadersVisible = False
        Me.GridOne.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884980462), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridOne.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridOne.RowTemplate.Height = 18
        Me.GridOne.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridOne.ShowCellToolTips = False
        Me.GridOne.ShowEditingIcon = False
        Me.GridOne.Size = New System.Drawing.Size(180, 80)
        Me.GridOne.TabIndex = 10
        '
        'PanelTwo
        '
        Me.PanelTwo.Controls.Add(Me.GridTwo)
        Me.PanelTwo.Location = New System.Drawing.Point(443, 101)
        Me.PanelTwo.Name = ResourceStringDecoder.GetString(1884980417)
        Me.PanelTwo.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelTwo.Size = New System.Drawing.Size(200, 100)
        Me.PanelTwo.TabIndex = 5
        '
        'GridTwo
        '
        Me.GridTwo.AllowUserToAddRows = False
        Me.GridTwo.AllowUserToDeleteRows = False
        Me.GridTwo.AllowUserToResizeRows = False
        Me.GridTwo.BackgroundColor = System.Drawing.Color.White
        Me.GridTwo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridTwo.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridTwo.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976278), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridTwo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.GridTwo.ColumnHeadersHeight = 33
        Me.GridTwo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridTwo.ColumnHeadersVisible = False
        Me.GridTwo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridTwo.EnableHeadersVisualStyles = False
        Me.GridTwo.Location = New System.Drawing.Point(10, 10)
        Me.GridTwo.Margin = New System.Windows.Forms.Padding(10)
        Me.GridTwo.MultiSelect = False
        Me.GridTwo.Name = ResourceStringDecoder.GetString(1884980434)
        Me.GridTwo.ReadOnly = True
        Me.GridTwo.RowHeadersVisible = False
        Me.GridTwo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884980462), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridTwo.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.GridTwo.RowTemplate.Height = 18
        Me.GridTwo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridTwo.ShowCellToolTips = False
        Me.GridTwo.ShowEditingIcon = False
        Me.GridTwo.Size = New System.Drawing.Size(180, 80)
        Me.GridTwo.TabIndex = 11
        '
        'Toolbar
        '
        Me.Toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar.Name = ResourceStringDecoder.GetString(1884982440)
        Me.Toolbar.ShowItemToolTips = False
        Me.Toolbar.Size = New System.Drawing.Size(697, 25)
        Me.Toolbar.TabIndex = 6
        '
        'PanelContent
        '
        Me.PanelContent.Controls.Add(Me.PanelSidebar)
        Me.PanelContent.Controls.Add(Me.FichasControl)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(0, 25)
        Me.PanelContent.Name = ResourceStringDecoder.GetString(1884983084)
        Me.PanelContent.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelContent.Size = New System.Drawing.Size(697, 273)
        Me.PanelContent.TabIndex = 7
        '
        'PanelSidebar
        '
        Me.PanelSidebar.Controls.Add(Me.PanelOne)
        Me.PanelSidebar.Controls.Add(Me.PanelTwo)
        Me.PanelSidebar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSidebar.Location = New System.Drawing.Point(150, 10)
        Me.PanelSidebar.Name = ResourceStringDecoder.GetString(1884983223)
        Me.PanelSidebar.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelSidebar.Size = New System.Drawing.Size(537, 253)
        Me.PanelSidebar.TabIndex = 6
        '
        'FichasControl
        '
        Me.FichasControl.BackColor = System.Drawing.Color.White
        Me.FichasControl.Dibujar = False
        Me.FichasControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.FichasControl.Location = New System.Drawing.Point(10, 10)
        Me.FichasControl.Name = ResourceStringDecoder.GetString(1884980388)
        Me.FichasControl.Size = New System.Drawing.Size(140, 253)
        Me.FichasControl.TabIndex = 4
        '
        'frmPerfilreporte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(697, 298)
        Me.Controls.Add(Me.PanelContent)
        Me.Controls.Add(Me.Toolbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ResourceStringDecoder.GetString(1884980401)
        Me.Text = ResourceStringDecoder.GetString(1884980401)
        Me.PanelOne.ResumeLayout(False)
        CType(Me.GridOne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTwo.ResumeLayout(False)
        CType(Me.GridTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelContent.ResumeLayout(False)
        Me.PanelSidebar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
