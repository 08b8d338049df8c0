<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rClientes
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.p_Botones = New System.Windows.Forms.Panel
        Me.pnlTipos = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbSis_Folio = New System.Windows.Forms.RadioButton
        Me.rbSisGp_Consecutivo = New System.Windows.Forms.RadioButton
        Me.rbEmp_Consecutivo = New System.Windows.Forms.RadioButton
        Me.rbGpo_Consecutivo = New System.Windows.Forms.RadioButton
        Me.lblTipoCliente = New System.Windows.Forms.Label
        Me.pnlFondoTotal = New System.Windows.Forms.Panel
        Me.tc_Registros = New System.Windows.Forms.TabControl
        Me.tp_Todos = New System.Windows.Forms.TabPage
        Me.dgvListados = New System.Windows.Forms.DataGridView
        Me.ocxBuscar1 = New DrataLor.ocxBuscar
        Me.ocxComandos1 = New DrataLor.ocxComandos
        Me.tsCatalogo = New System.Windows.Forms.ToolStrip
        Me.p_Botones.SuspendLayout()
        Me.pnlTipos.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlFondoTotal.SuspendLayout()
        Me.tc_Registros.SuspendLayout()
        Me.tp_Todos.SuspendLayout()
        CType(Me.dgvListados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'p_Botones
        '
        Me.p_Botones.Controls.Add(Me.pnlTipos)
        Me.p_Botones.Location = New System.Drawing.Point(490, 73)
        Me.p_Botones.Name = "p_Botones"
        Me.p_Botones.Padding = New System.Windows.Forms.Padding(3)
        Me.p_Botones.Size = New System.Drawing.Size(260, 300)
        Me.p_Botones.TabIndex = 49
        '
        'pnlTipos
        '
        Me.pnlTipos.BackColor = System.Drawing.Color.White
        Me.pnlTipos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTipos.Controls.Add(Me.Panel1)
        Me.pnlTipos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTipos.Location = New System.Drawing.Point(3, 3)
        Me.pnlTipos.Name = "pnlTipos"
        Me.pnlTipos.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.pnlTipos.Size = New System.Drawing.Size(254, 294)
        Me.pnlTipos.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.rbSis_Folio)
        Me.Panel1.Controls.Add(Me.rbSisGp_Consecutivo)
        Me.Panel1.Controls.Add(Me.rbEmp_Consecutivo)
        Me.Panel1.Controls.Add(Me.rbGpo_Consecutivo)
        Me.Panel1.Controls.Add(Me.lblTipoCliente)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel1.Size = New System.Drawing.Size(242, 94)
        Me.Panel1.TabIndex = 0
        Me.Panel1.Tag = "1"
        '
        'rbSis_Folio
        '
        Me.rbSis_Folio.AutoSize = True
        Me.rbSis_Folio.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSis_Folio.Location = New System.Drawing.Point(0, 67)
        Me.rbSis_Folio.Name = "rbSis_Folio"
        Me.rbSis_Folio.Size = New System.Drawing.Size(242, 17)
        Me.rbSis_Folio.TabIndex = 3
        Me.rbSis_Folio.TabStop = True
        Me.rbSis_Folio.Tag = "3"
        Me.rbSis_Folio.Text = "Sistema"
        Me.rbSis_Folio.UseVisualStyleBackColor = True
        '
        'rbSisGp_Consecutivo
        '
        Me.rbSisGp_Consecutivo.AutoSize = True
        Me.rbSisGp_Consecutivo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSisGp_Consecutivo.Location = New System.Drawing.Point(0, 50)
        Me.rbSisGp_Consecutivo.Name = "rbSisGp_Consecutivo"
        Me.rbSisGp_Consecutivo.Size = New System.Drawing.Size(242, 17)
        Me.rbSisGp_Consecutivo.TabIndex = 2
        Me.rbSisGp_Consecutivo.TabStop = True
        Me.rbSisGp_Consecutivo.Tag = "3"
        Me.rbSisGp_Consecutivo.Text = "Sistema de Grupos"
        Me.rbSisGp_Consecutivo.UseVisualStyleBackColor = True
        '
        'rbEmp_Consecutivo
        '
        Me.rbEmp_Consecutivo.AutoSize = True
        Me.rbEmp_Consecutivo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbEmp_Consecutivo.Location = New System.Drawing.Point(0, 33)
        Me.rbEmp_Consecutivo.Name = "rbEmp_Consecutivo"
        Me.rbEmp_Consecutivo.Size = New System.Drawing.Size(242, 17)
        Me.rbEmp_Consecutivo.TabIndex = 1
        Me.rbEmp_Consecutivo.TabStop = True
        Me.rbEmp_Consecutivo.Tag = "2"
        Me.rbEmp_Consecutivo.Text = "Empresas"
        Me.rbEmp_Consecutivo.UseVisualStyleBackColor = True
        '
        'rbGpo_Consecutivo
        '
        Me.rbGpo_Consecutivo.AutoSize = True
        Me.rbGpo_Consecutivo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbGpo_Consecutivo.Location = New System.Drawing.Point(0, 16)
        Me.rbGpo_Consecutivo.Name = "rbGpo_Consecutivo"
        Me.rbGpo_Consecutivo.Size = New System.Drawing.Size(242, 17)
        Me.rbGpo_Consecutivo.TabIndex = 0
        Me.rbGpo_Consecutivo.TabStop = True
        Me.rbGpo_Consecutivo.Tag = "105"
        Me.rbGpo_Consecutivo.Text = "Grupos"
        Me.rbGpo_Consecutivo.UseVisualStyleBackColor = True
        '
        'lblTipoCliente
        '
        Me.lblTipoCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTipoCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoCliente.Location = New System.Drawing.Point(0, 0)
        Me.lblTipoCliente.Name = "lblTipoCliente"
        Me.lblTipoCliente.Size = New System.Drawing.Size(242, 16)
        Me.lblTipoCliente.TabIndex = 10
        Me.lblTipoCliente.Text = "Seleccione un tipo  y una opción"
        '
        'pnlFondoTotal
        '
        Me.pnlFondoTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFondoTotal.Controls.Add(Me.tc_Registros)
        Me.pnlFondoTotal.Controls.Add(Me.ocxBuscar1)
        Me.pnlFondoTotal.Controls.Add(Me.ocxComandos1)
        Me.pnlFondoTotal.Controls.Add(Me.tsCatalogo)
        Me.pnlFondoTotal.Location = New System.Drawing.Point(120, 124)
        Me.pnlFondoTotal.Name = "pnlFondoTotal"
        Me.pnlFondoTotal.Size = New System.Drawing.Size(364, 255)
        Me.pnlFondoTotal.TabIndex = 47
        '
        'tc_Registros
        '
        Me.tc_Registros.Controls.Add(Me.tp_Todos)
        Me.tc_Registros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc_Registros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc_Registros.Location = New System.Drawing.Point(0, 97)
        Me.tc_Registros.Name = "tc_Registros"
        Me.tc_Registros.SelectedIndex = 0
        Me.tc_Registros.Size = New System.Drawing.Size(362, 156)
        Me.tc_Registros.TabIndex = 20
        '
        'tp_Todos
        '
        Me.tp_Todos.Controls.Add(Me.dgvListados)
        Me.tp_Todos.Location = New System.Drawing.Point(4, 22)
        Me.tp_Todos.Name = "tp_Todos"
        Me.tp_Todos.Size = New System.Drawing.Size(354, 130)
        Me.tp_Todos.TabIndex = 1
        Me.tp_Todos.Text = "Todos"
        Me.tp_Todos.UseVisualStyleBackColor = True
        '
        'dgvListados
        '
        Me.dgvListados.AllowUserToAddRows = False
        Me.dgvListados.AllowUserToDeleteRows = False
        Me.dgvListados.AllowUserToResizeRows = False
        Me.dgvListados.BackgroundColor = System.Drawing.Color.White
        Me.dgvListados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvListados.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvListados.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvListados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvListados.ColumnHeadersHeight = 33
        Me.dgvListados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvListados.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvListados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvListados.EnableHeadersVisualStyles = False
        Me.dgvListados.Location = New System.Drawing.Point(0, 0)
        Me.dgvListados.Margin = New System.Windows.Forms.Padding(10)
        Me.dgvListados.Name = "dgvListados"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvListados.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvListados.RowHeadersVisible = False
        Me.dgvListados.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvListados.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvListados.RowTemplate.Height = 18
        Me.dgvListados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvListados.ShowCellToolTips = False
        Me.dgvListados.ShowEditingIcon = False
        Me.dgvListados.Size = New System.Drawing.Size(354, 130)
        Me.dgvListados.TabIndex = 0
        Me.dgvListados.Tag = "Limpia"
        '
        'ocxBuscar1
        '
        Me.ocxBuscar1.BackColor = System.Drawing.Color.White
        Me.ocxBuscar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxBuscar1.Location = New System.Drawing.Point(0, 60)
        Me.ocxBuscar1.Name = "ocxBuscar1"
        Me.ocxBuscar1.Size = New System.Drawing.Size(362, 37)
        Me.ocxBuscar1.TabIndex = 21
        Me.ocxBuscar1.TabStop = False
        '
        'ocxComandos1
        '
        Me.ocxComandos1.BackColor = System.Drawing.Color.White
        Me.ocxComandos1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxComandos1.Location = New System.Drawing.Point(0, 25)
        Me.ocxComandos1.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ocxComandos1.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ocxComandos1.Name = "ocxComandos1"
        Me.ocxComandos1.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ocxComandos1.Size = New System.Drawing.Size(362, 35)
        Me.ocxComandos1.TabIndex = 1
        Me.ocxComandos1.TabStop = False
        '
        'tsCatalogo
        '
        Me.tsCatalogo.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsCatalogo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCatalogo.Location = New System.Drawing.Point(0, 0)
        Me.tsCatalogo.Name = "tsCatalogo"
        Me.tsCatalogo.ShowItemToolTips = False
        Me.tsCatalogo.Size = New System.Drawing.Size(362, 25)
        Me.tsCatalogo.TabIndex = 19
        '
        'frm_rClientes
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.p_Botones)
        Me.Controls.Add(Me.pnlFondoTotal)
        Me.Name = "frm_rClientes"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnlFondoTotal, 0)
        Me.Controls.SetChildIndex(Me.p_Botones, 0)
        Me.p_Botones.ResumeLayout(False)
        Me.pnlTipos.ResumeLayout(False)
        Me.pnlTipos.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlFondoTotal.ResumeLayout(False)
        Me.pnlFondoTotal.PerformLayout()
        Me.tc_Registros.ResumeLayout(False)
        Me.tp_Todos.ResumeLayout(False)
        CType(Me.dgvListados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents p_Botones As System.Windows.Forms.Panel
    Friend WithEvents pnlTipos As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbSis_Folio As System.Windows.Forms.RadioButton
    Friend WithEvents rbSisGp_Consecutivo As System.Windows.Forms.RadioButton
    Friend WithEvents rbEmp_Consecutivo As System.Windows.Forms.RadioButton
    Friend WithEvents rbGpo_Consecutivo As System.Windows.Forms.RadioButton
    Friend WithEvents lblTipoCliente As System.Windows.Forms.Label
    Friend WithEvents pnlFondoTotal As System.Windows.Forms.Panel
    Friend WithEvents tc_Registros As System.Windows.Forms.TabControl
    Friend WithEvents tp_Todos As System.Windows.Forms.TabPage
    Friend WithEvents dgvListados As System.Windows.Forms.DataGridView
    Friend WithEvents ocxBuscar1 As DrataLor.ocxBuscar
    Friend WithEvents ocxComandos1 As DrataLor.ocxComandos
    Friend WithEvents tsCatalogo As System.Windows.Forms.ToolStrip
End Class
