<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemGridControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lstvResultado = New System.Windows.Forms.DataGridView
        Me.mclResumen = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.lstvResultado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstvResultado
        '
        Me.lstvResultado.AllowUserToAddRows = False
        Me.lstvResultado.AllowUserToDeleteRows = False
        Me.lstvResultado.AllowUserToOrderColumns = True
        Me.lstvResultado.AllowUserToResizeColumns = False
        Me.lstvResultado.AllowUserToResizeRows = False
        Me.lstvResultado.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.lstvResultado.BackgroundColor = System.Drawing.SystemColors.Window
        Me.lstvResultado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstvResultado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.lstvResultado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lstvResultado.ColumnHeadersVisible = False
        Me.lstvResultado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.mclResumen})
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.Padding = New System.Windows.Forms.Padding(50)
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.lstvResultado.DefaultCellStyle = DataGridViewCellStyle19
        Me.lstvResultado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvResultado.Location = New System.Drawing.Point(0, 0)
        Me.lstvResultado.MultiSelect = False
        Me.lstvResultado.Name = "lstvResultado"
        Me.lstvResultado.ReadOnly = True
        Me.lstvResultado.RowHeadersVisible = False
        Me.lstvResultado.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.lstvResultado.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvResultado.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.lstvResultado.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lstvResultado.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Red
        Me.lstvResultado.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
        Me.lstvResultado.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.lstvResultado.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.lstvResultado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.lstvResultado.ShowCellToolTips = False
        Me.lstvResultado.Size = New System.Drawing.Size(414, 50)
        Me.lstvResultado.TabIndex = 8
        '
        'mclResumen
        '
        Me.mclResumen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.mclResumen.HeaderText = "RESUMEN"
        Me.mclResumen.Name = "mclResumen"
        Me.mclResumen.ReadOnly = True
        '
        'ItemGridControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lstvResultado)
        Me.Name = "ItemGridControl"
        Me.Size = New System.Drawing.Size(414, 50)
        CType(Me.lstvResultado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstvResultado As System.Windows.Forms.DataGridView
    Friend WithEvents mclResumen As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
