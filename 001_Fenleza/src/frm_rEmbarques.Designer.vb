Partial Class frm_rEmbarques
    Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlModo = New System.Windows.Forms.Panel()
        Me.pnlMO = New System.Windows.Forms.Panel()
        Me.pnlCliente = New System.Windows.Forms.Panel()
        Me.pnlTH = New System.Windows.Forms.Panel()
        Me.scodClientes = New DrataLor.ocxCodigoCliente()
        Me.pnlDatoEntrada = New System.Windows.Forms.Panel()
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.rdbServicioFleteria = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.pnlExp = New System.Windows.Forms.Panel()
        Me.pnlContenedor = New System.Windows.Forms.Panel()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.pnlDatoEnvio = New System.Windows.Forms.Panel()
        Me.rdbT9 = New System.Windows.Forms.RadioButton()
        Me.rdbT8 = New System.Windows.Forms.RadioButton()
        Me.rdbT7 = New System.Windows.Forms.RadioButton()
        Me.rdbT6 = New System.Windows.Forms.RadioButton()
        Me.rdbT5 = New System.Windows.Forms.RadioButton()
        Me.rdbT4 = New System.Windows.Forms.RadioButton()
        Me.rdbT3 = New System.Windows.Forms.RadioButton()
        Me.rdbT2 = New System.Windows.Forms.RadioButton()
        Me.rdbT1 = New System.Windows.Forms.RadioButton()
        Me.rdbT0 = New System.Windows.Forms.RadioButton()
        Me.rdbTodos = New System.Windows.Forms.RadioButton()
        Me.lblMO = New System.Windows.Forms.Label()
        Me.pnlTabla = New System.Windows.Forms.Panel()
        Me.tabConsulta = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dtgBusquedas = New System.Windows.Forms.DataGridView()
        Me.scBuscar = New DrataLor.ocxBuscar()
        Me.scmdComandos2 = New DrataLor.ocxComandos()
        Me.scmdComandos1 = New DrataLor.ocxComandos()
        Me.toolOperacion = New System.Windows.Forms.ToolStrip()
        Me.pnlImpresion = New System.Windows.Forms.Panel()
        Me.scusFecha = New DrataLor.ocxSeleccionFecha()
        Me.rdbTR = New System.Windows.Forms.RadioButton()
        Me.pnlModo.SuspendLayout()
        Me.pnlCliente.SuspendLayout()
        Me.pnlTH.SuspendLayout()
        Me.pnlDatoEntrada.SuspendLayout()
        Me.pnlExp.SuspendLayout()
        Me.pnlContenedor.SuspendLayout()
        Me.pnlDatoEnvio.SuspendLayout()
        Me.pnlTabla.SuspendLayout()
        Me.tabConsulta.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dtgBusquedas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlImpresion.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlModo
        '
        Me.pnlModo.Controls.Add(Me.pnlMO)
        Me.pnlModo.Location = New System.Drawing.Point(293, 14)
        Me.pnlModo.Name = "pnlModo"
        Me.pnlModo.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlModo.Size = New System.Drawing.Size(260, 300)
        Me.pnlModo.TabIndex = 43
        '
        'pnlMO
        '
        Me.pnlMO.AutoScroll = True
        Me.pnlMO.BackColor = System.Drawing.Color.White
        Me.pnlMO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMO.Location = New System.Drawing.Point(3, 3)
        Me.pnlMO.Name = "pnlMO"
        Me.pnlMO.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.pnlMO.Size = New System.Drawing.Size(254, 294)
        Me.pnlMO.TabIndex = 3
        Me.pnlMO.Tag = "WL"
        '
        'pnlCliente
        '
        Me.pnlCliente.Controls.Add(Me.pnlTH)
        Me.pnlCliente.Location = New System.Drawing.Point(284, 368)
        Me.pnlCliente.Name = "pnlCliente"
        Me.pnlCliente.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlCliente.Size = New System.Drawing.Size(347, 82)
        Me.pnlCliente.TabIndex = 42
        '
        'pnlTH
        '
        Me.pnlTH.AutoSize = True
        Me.pnlTH.BackColor = System.Drawing.Color.White
        Me.pnlTH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTH.Controls.Add(Me.scodClientes)
        Me.pnlTH.Controls.Add(Me.pnlDatoEntrada)
        Me.pnlTH.Controls.Add(Me.DatePanel)
        Me.pnlTH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTH.Location = New System.Drawing.Point(3, 3)
        Me.pnlTH.Name = "pnlTH"
        Me.pnlTH.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.pnlTH.Size = New System.Drawing.Size(341, 76)
        Me.pnlTH.TabIndex = 3
        '
        'scodClientes
        '
        Me.scodClientes.AutoScroll = True
        Me.scodClientes.BackColor = System.Drawing.SystemColors.Window
        Me.scodClientes.Dock = System.Windows.Forms.DockStyle.Top
        Me.scodClientes.IndiceCliente = CType(0, Long)
        Me.scodClientes.IndiceDireccion = CType(0, Long)
        Me.scodClientes.Location = New System.Drawing.Point(5, 49)
        Me.scodClientes.MostrarDireccion = False
        Me.scodClientes.Name = "scodClientes"
        Me.scodClientes.Size = New System.Drawing.Size(296, 20)
        Me.scodClientes.TabIndex = 1
        '
        'pnlDatoEntrada
        '
        Me.pnlDatoEntrada.AutoSize = True
        Me.pnlDatoEntrada.Controls.Add(Me.rdbServicioFleteria)
        Me.pnlDatoEntrada.Controls.Add(Me.RadioButton2)
        Me.pnlDatoEntrada.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDatoEntrada.Location = New System.Drawing.Point(5, 5)
        Me.pnlDatoEntrada.Name = "pnlDatoEntrada"
        Me.pnlDatoEntrada.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlDatoEntrada.Size = New System.Drawing.Size(329, 44)
        Me.pnlDatoEntrada.TabIndex = 0
        Me.pnlDatoEntrada.Tag = ""
        '
        'DatePanel
        '
        Me.DatePanel.AutoSize = True
        Me.DatePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DatePanel.Name = "DatePanel"
        '
        'rdbServicioFleteria
        '
        Me.rdbServicioFleteria.AutoSize = True
        Me.rdbServicioFleteria.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbServicioFleteria.Location = New System.Drawing.Point(0, 17)
        Me.rdbServicioFleteria.Name = "rdbServicioFleteria"
        Me.rdbServicioFleteria.Size = New System.Drawing.Size(329, 17)
        Me.rdbServicioFleteria.TabIndex = 1
        Me.rdbServicioFleteria.TabStop = True
        Me.rdbServicioFleteria.Tag = "G"
        Me.rdbServicioFleteria.Text = "Entrada SFletería"
        Me.rdbServicioFleteria.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton2.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(329, 17)
        Me.RadioButton2.TabIndex = 0
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Tag = "Mov"
        Me.RadioButton2.Text = "Entrada Fletería"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'pnlExp
        '
        Me.pnlExp.Controls.Add(Me.pnlContenedor)
        Me.pnlExp.Location = New System.Drawing.Point(344, 62)
        Me.pnlExp.Name = "pnlExp"
        Me.pnlExp.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlExp.Size = New System.Drawing.Size(260, 300)
        Me.pnlExp.TabIndex = 41
        '
        'pnlContenedor
        '
        Me.pnlContenedor.BackColor = System.Drawing.Color.White
        Me.pnlContenedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlContenedor.Controls.Add(Me.pnlDatoEnvio)
        Me.pnlContenedor.Controls.Add(Me.DetailPanel)
        Me.pnlContenedor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenedor.Location = New System.Drawing.Point(3, 3)
        Me.pnlContenedor.Name = "pnlContenedor"
        Me.pnlContenedor.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.pnlContenedor.Size = New System.Drawing.Size(254, 294)
        Me.pnlContenedor.TabIndex = 3
        '
        'DetailPanel
        '
        Me.DetailPanel.AutoSize = True
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailPanel.Name = "DetailPanel"
        '
        'pnlDatoEnvio
        '
        Me.pnlDatoEnvio.AutoSize = True
        Me.pnlDatoEnvio.Controls.Add(Me.rdbTR)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT9)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT8)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT7)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT6)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT5)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT4)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT3)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT2)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT1)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbT0)
        Me.pnlDatoEnvio.Controls.Add(Me.rdbTodos)
        Me.pnlDatoEnvio.Controls.Add(Me.lblMO)
        Me.pnlDatoEnvio.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDatoEnvio.Location = New System.Drawing.Point(5, 5)
        Me.pnlDatoEnvio.Name = "pnlDatoEnvio"
        Me.pnlDatoEnvio.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlDatoEnvio.Size = New System.Drawing.Size(242, 230)
        Me.pnlDatoEnvio.TabIndex = 0
        Me.pnlDatoEnvio.Tag = "Mov"
        '
        'rdbT9
        '
        Me.rdbT9.AutoSize = True
        Me.rdbT9.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT9.Location = New System.Drawing.Point(0, 186)
        Me.rdbT9.Name = "rdbT9"
        Me.rdbT9.Size = New System.Drawing.Size(242, 17)
        Me.rdbT9.TabIndex = 10
        Me.rdbT9.TabStop = True
        Me.rdbT9.Tag = "ZL"
        Me.rdbT9.Text = "Reclasificaciones"
        Me.rdbT9.UseVisualStyleBackColor = True
        '
        'rdbT8
        '
        Me.rdbT8.AutoSize = True
        Me.rdbT8.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT8.Location = New System.Drawing.Point(0, 169)
        Me.rdbT8.Name = "rdbT8"
        Me.rdbT8.Size = New System.Drawing.Size(242, 17)
        Me.rdbT8.TabIndex = 9
        Me.rdbT8.TabStop = True
        Me.rdbT8.Tag = "YL"
        Me.rdbT8.Text = "Facturación"
        Me.rdbT8.UseVisualStyleBackColor = True
        '
        'rdbT7
        '
        Me.rdbT7.AutoSize = True
        Me.rdbT7.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT7.Location = New System.Drawing.Point(0, 152)
        Me.rdbT7.Name = "rdbT7"
        Me.rdbT7.Size = New System.Drawing.Size(242, 17)
        Me.rdbT7.TabIndex = 8
        Me.rdbT7.TabStop = True
        Me.rdbT7.Tag = "WX"
        Me.rdbT7.Text = "EyME Reembarque"
        Me.rdbT7.UseVisualStyleBackColor = True
        '
        'rdbT6
        '
        Me.rdbT6.AutoSize = True
        Me.rdbT6.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT6.Location = New System.Drawing.Point(0, 135)
        Me.rdbT6.Name = "rdbT6"
        Me.rdbT6.Size = New System.Drawing.Size(242, 17)
        Me.rdbT6.TabIndex = 7
        Me.rdbT6.TabStop = True
        Me.rdbT6.Tag = "WA"
        Me.rdbT6.Text = "DEX Stock"
        Me.rdbT6.UseVisualStyleBackColor = True
        '
        'rdbT5
        '
        Me.rdbT5.AutoSize = True
        Me.rdbT5.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT5.Location = New System.Drawing.Point(0, 118)
        Me.rdbT5.Name = "rdbT5"
        Me.rdbT5.Size = New System.Drawing.Size(242, 17)
        Me.rdbT5.TabIndex = 6
        Me.rdbT5.TabStop = True
        Me.rdbT5.Tag = "CLL"
        Me.rdbT5.Text = "Reemb. Stock"
        Me.rdbT5.UseVisualStyleBackColor = True
        '
        'rdbT4
        '
        Me.rdbT4.AutoSize = True
        Me.rdbT4.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT4.Location = New System.Drawing.Point(0, 101)
        Me.rdbT4.Name = "rdbT4"
        Me.rdbT4.Size = New System.Drawing.Size(242, 17)
        Me.rdbT4.TabIndex = 5
        Me.rdbT4.TabStop = True
        Me.rdbT4.Tag = "UW"
        Me.rdbT4.Text = "Resurtido Fletería"
        Me.rdbT4.UseVisualStyleBackColor = True
        '
        'rdbT3
        '
        Me.rdbT3.AutoSize = True
        Me.rdbT3.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT3.Location = New System.Drawing.Point(0, 84)
        Me.rdbT3.Name = "rdbT3"
        Me.rdbT3.Size = New System.Drawing.Size(242, 17)
        Me.rdbT3.TabIndex = 4
        Me.rdbT3.TabStop = True
        Me.rdbT3.Tag = "A"
        Me.rdbT3.Text = "EyME"
        Me.rdbT3.UseVisualStyleBackColor = True
        '
        'rdbT2
        '
        Me.rdbT2.AutoSize = True
        Me.rdbT2.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT2.Location = New System.Drawing.Point(0, 67)
        Me.rdbT2.Name = "rdbT2"
        Me.rdbT2.Size = New System.Drawing.Size(242, 17)
        Me.rdbT2.TabIndex = 3
        Me.rdbT2.TabStop = True
        Me.rdbT2.Tag = "I"
        Me.rdbT2.Text = "WIMS Traspaso"
        Me.rdbT2.UseVisualStyleBackColor = True
        '
        'rdbT1
        '
        Me.rdbT1.AutoSize = True
        Me.rdbT1.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT1.Location = New System.Drawing.Point(0, 50)
        Me.rdbT1.Name = "rdbT1"
        Me.rdbT1.Size = New System.Drawing.Size(242, 17)
        Me.rdbT1.TabIndex = 2
        Me.rdbT1.TabStop = True
        Me.rdbT1.Tag = "H"
        Me.rdbT1.Text = "DEX Traspaso"
        Me.rdbT1.UseVisualStyleBackColor = True
        '
        'rdbT0
        '
        Me.rdbT0.AutoSize = True
        Me.rdbT0.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbT0.Location = New System.Drawing.Point(0, 33)
        Me.rdbT0.Name = "rdbT0"
        Me.rdbT0.Size = New System.Drawing.Size(242, 17)
        Me.rdbT0.TabIndex = 1
        Me.rdbT0.TabStop = True
        Me.rdbT0.Tag = "G"
        Me.rdbT0.Text = "Traspasos Mostrador"
        Me.rdbT0.UseVisualStyleBackColor = True
        '
        'rdbTodos
        '
        Me.rdbTodos.AutoSize = True
        Me.rdbTodos.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbTodos.Location = New System.Drawing.Point(0, 16)
        Me.rdbTodos.Name = "rdbTodos"
        Me.rdbTodos.Size = New System.Drawing.Size(242, 17)
        Me.rdbTodos.TabIndex = 0
        Me.rdbTodos.TabStop = True
        Me.rdbTodos.Tag = "Mov"
        Me.rdbTodos.Text = "* Todos"
        Me.rdbTodos.UseVisualStyleBackColor = True
        '
        'lblMO
        '
        Me.lblMO.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMO.Location = New System.Drawing.Point(0, 0)
        Me.lblMO.Name = "lblMO"
        Me.lblMO.Size = New System.Drawing.Size(242, 16)
        Me.lblMO.TabIndex = 10
        Me.lblMO.Text = "Movimiento"
        '
        'pnlTabla
        '
        Me.pnlTabla.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTabla.Controls.Add(Me.tabConsulta)
        Me.pnlTabla.Controls.Add(Me.scBuscar)
        Me.pnlTabla.Controls.Add(Me.scmdComandos2)
        Me.pnlTabla.Controls.Add(Me.scmdComandos1)
        Me.pnlTabla.Controls.Add(Me.toolOperacion)
        Me.pnlTabla.Location = New System.Drawing.Point(-81, 98)
        Me.pnlTabla.Name = "pnlTabla"
        Me.pnlTabla.Size = New System.Drawing.Size(364, 255)
        Me.pnlTabla.TabIndex = 39
        '
        'tabConsulta
        '
        Me.tabConsulta.Controls.Add(Me.TabPage1)
        Me.tabConsulta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabConsulta.Location = New System.Drawing.Point(0, 130)
        Me.tabConsulta.Name = "tabConsulta"
        Me.tabConsulta.SelectedIndex = 0
        Me.tabConsulta.Size = New System.Drawing.Size(362, 123)
        Me.tabConsulta.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dtgBusquedas)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(354, 97)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "Consulta"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dtgBusquedas
        '
        Me.dtgBusquedas.AllowUserToAddRows = False
        Me.dtgBusquedas.AllowUserToDeleteRows = False
        Me.dtgBusquedas.AllowUserToResizeRows = False
        Me.dtgBusquedas.BackgroundColor = System.Drawing.Color.White
        Me.dtgBusquedas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtgBusquedas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dtgBusquedas.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgBusquedas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dtgBusquedas.ColumnHeadersHeight = 33
        Me.dtgBusquedas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dtgBusquedas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgBusquedas.EnableHeadersVisualStyles = False
        Me.dtgBusquedas.Location = New System.Drawing.Point(0, 0)
        Me.dtgBusquedas.Margin = New System.Windows.Forms.Padding(10)
        Me.dtgBusquedas.Name = "dtgBusquedas"
        Me.dtgBusquedas.RowHeadersVisible = False
        Me.dtgBusquedas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtgBusquedas.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dtgBusquedas.RowTemplate.Height = 18
        Me.dtgBusquedas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtgBusquedas.ShowCellToolTips = False
        Me.dtgBusquedas.ShowEditingIcon = False
        Me.dtgBusquedas.Size = New System.Drawing.Size(354, 97)
        Me.dtgBusquedas.TabIndex = 0
        Me.dtgBusquedas.Tag = "CON:P001"
        '
        'scBuscar
        '
        Me.scBuscar.BackColor = System.Drawing.Color.White
        Me.scBuscar.Dock = System.Windows.Forms.DockStyle.Top
        Me.scBuscar.Location = New System.Drawing.Point(0, 95)
        Me.scBuscar.Name = "scBuscar"
        Me.scBuscar.Size = New System.Drawing.Size(362, 35)
        Me.scBuscar.TabIndex = 21
        Me.scBuscar.TabStop = False
        '
        'scmdComandos2
        '
        Me.scmdComandos2.BackColor = System.Drawing.Color.White
        Me.scmdComandos2.Dock = System.Windows.Forms.DockStyle.Top
        Me.scmdComandos2.Location = New System.Drawing.Point(0, 60)
        Me.scmdComandos2.MaximumSize = New System.Drawing.Size(0, 35)
        Me.scmdComandos2.MinimumSize = New System.Drawing.Size(0, 35)
        Me.scmdComandos2.Name = "scmdComandos2"
        Me.scmdComandos2.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.scmdComandos2.Size = New System.Drawing.Size(362, 35)
        Me.scmdComandos2.TabIndex = 22
        Me.scmdComandos2.TabStop = False
        '
        'scmdComandos1
        '
        Me.scmdComandos1.BackColor = System.Drawing.Color.White
        Me.scmdComandos1.Dock = System.Windows.Forms.DockStyle.Top
        Me.scmdComandos1.Location = New System.Drawing.Point(0, 25)
        Me.scmdComandos1.MaximumSize = New System.Drawing.Size(0, 35)
        Me.scmdComandos1.MinimumSize = New System.Drawing.Size(0, 35)
        Me.scmdComandos1.Name = "scmdComandos1"
        Me.scmdComandos1.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.scmdComandos1.Size = New System.Drawing.Size(362, 35)
        Me.scmdComandos1.TabIndex = 1
        Me.scmdComandos1.TabStop = False
        '
        'toolOperacion
        '
        Me.toolOperacion.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.toolOperacion.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolOperacion.Location = New System.Drawing.Point(0, 0)
        Me.toolOperacion.Name = "toolOperacion"
        Me.toolOperacion.ShowItemToolTips = False
        Me.toolOperacion.Size = New System.Drawing.Size(362, 25)
        Me.toolOperacion.TabIndex = 19
        '
        'pnlImpresion
        '
        Me.pnlImpresion.Controls.Add(Me.scusFecha)
        Me.pnlImpresion.Location = New System.Drawing.Point(635, 29)
        Me.pnlImpresion.Name = "pnlImpresion"
        Me.pnlImpresion.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlImpresion.Size = New System.Drawing.Size(245, 243)
        Me.pnlImpresion.TabIndex = 40
        Me.pnlImpresion.Visible = False
        '
        'scusFecha
        '
        Me.scusFecha.AutoSize = True
        Me.scusFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scusFecha.FechaIni = New Date(2017, 1, 30, 18, 42, 38, 748)
        Me.scusFecha.Location = New System.Drawing.Point(3, 3)
        Me.scusFecha.Name = "scusFecha"
        Me.scusFecha.Size = New System.Drawing.Size(239, 237)
        Me.scusFecha.TabIndex = 0
        Me.scusFecha.TipoFecha = CType(0, Byte)
        '
        'rdbTR
        '
        Me.rdbTR.AutoSize = True
        Me.rdbTR.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbTR.Location = New System.Drawing.Point(0, 203)
        Me.rdbTR.Name = "rdbTR"
        Me.rdbTR.Size = New System.Drawing.Size(242, 17)
        Me.rdbTR.TabIndex = 11
        Me.rdbTR.TabStop = True
        Me.rdbTR.Tag = "Mov"
        Me.rdbTR.Text = "* Todos"
        Me.rdbTR.UseVisualStyleBackColor = True
        '
        'frm_rEmbarques
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.pnlExp)
        Me.Controls.Add(Me.pnlModo)
        Me.Controls.Add(Me.pnlCliente)
        Me.Controls.Add(Me.pnlTabla)
        Me.Controls.Add(Me.pnlImpresion)
        Me.Name = "frm_rEmbarques"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnlImpresion, 0)
        Me.Controls.SetChildIndex(Me.pnlTabla, 0)
        Me.Controls.SetChildIndex(Me.pnlCliente, 0)
        Me.Controls.SetChildIndex(Me.pnlModo, 0)
        Me.Controls.SetChildIndex(Me.pnlExp, 0)
        Me.pnlModo.ResumeLayout(False)
        Me.pnlCliente.ResumeLayout(False)
        Me.pnlCliente.PerformLayout()
        Me.pnlTH.ResumeLayout(False)
        Me.pnlTH.PerformLayout()
        Me.pnlDatoEntrada.ResumeLayout(False)
        Me.pnlDatoEntrada.PerformLayout()
        Me.pnlExp.ResumeLayout(False)
        Me.pnlContenedor.ResumeLayout(False)
        Me.pnlContenedor.PerformLayout()
        Me.pnlDatoEnvio.ResumeLayout(False)
        Me.pnlDatoEnvio.PerformLayout()
        Me.pnlTabla.ResumeLayout(False)
        Me.pnlTabla.PerformLayout()
        Me.tabConsulta.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dtgBusquedas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlImpresion.ResumeLayout(False)
        Me.pnlImpresion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
