Partial Class frm_rOrdenesTrabajo
    Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ocxFecha = New DrataLor.ocxSeleccionFecha()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvArchivos = New System.Windows.Forms.DataGridView()
        Me.OcxBuscar1 = New DrataLor.ocxBuscar()
        Me.OcxComandos2 = New DrataLor.ocxComandos()
        Me.OcxComandos1 = New DrataLor.ocxComandos()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.meses = New System.Windows.Forms.Panel()
        Me.opNOV = New System.Windows.Forms.RadioButton()
        Me.opDIC = New System.Windows.Forms.RadioButton()
        Me.opOCT = New System.Windows.Forms.RadioButton()
        Me.opSEP = New System.Windows.Forms.RadioButton()
        Me.opAGO = New System.Windows.Forms.RadioButton()
        Me.opJUL = New System.Windows.Forms.RadioButton()
        Me.opJUN = New System.Windows.Forms.RadioButton()
        Me.opMAY = New System.Windows.Forms.RadioButton()
        Me.opABR = New System.Windows.Forms.RadioButton()
        Me.opMAR = New System.Windows.Forms.RadioButton()
        Me.opFEB = New System.Windows.Forms.RadioButton()
        Me.opENE = New System.Windows.Forms.RadioButton()
        Me.RadioButton08 = New System.Windows.Forms.RadioButton()
        Me.RadioButton04 = New System.Windows.Forms.RadioButton()
        Me.RadioButton06 = New System.Windows.Forms.RadioButton()
        Me.RadioButton07 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.opActivosCentral = New System.Windows.Forms.RadioButton()
        Me.opActivosPlataformas = New System.Windows.Forms.RadioButton()
        Me.opActivosRemotas = New System.Windows.Forms.RadioButton()
        Me.opActivosTerminal = New System.Windows.Forms.RadioButton()
        Me.opActivosTablets = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.ckPlantaEsp = New System.Windows.Forms.CheckBox()
        Me.ckSoloActivas = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.OcxCodigoCliente1 = New DrataLor.ocxCodigoCliente()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvArchivos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.meses.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ocxFecha)
        Me.Panel1.Location = New System.Drawing.Point(614, 69)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(245, 243)
        Me.Panel1.TabIndex = 23
        Me.Panel1.Visible = False
        '
        'ocxFecha
        '
        Me.ocxFecha.AutoSize = True
        Me.ocxFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxFecha.FechaIni = New Date(2020, 10, 7, 16, 15, 46, 36)
        Me.ocxFecha.Location = New System.Drawing.Point(3, 3)
        Me.ocxFecha.Name = "ocxFecha"
        Me.ocxFecha.Size = New System.Drawing.Size(239, 237)
        Me.ocxFecha.TabIndex = 0
        Me.ocxFecha.TipoFecha = CType(0, Byte)
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.TabControl1)
        Me.Panel4.Controls.Add(Me.OcxBuscar1)
        Me.Panel4.Controls.Add(Me.OcxComandos2)
        Me.Panel4.Controls.Add(Me.OcxComandos1)
        Me.Panel4.Controls.Add(Me.ToolStrip1)
        Me.Panel4.Location = New System.Drawing.Point(90, 242)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(364, 255)
        Me.Panel4.TabIndex = 22
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 130)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(362, 123)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgvArchivos)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(354, 97)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "DESCRIPCION"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgvArchivos
        '
        Me.dgvArchivos.AllowUserToAddRows = False
        Me.dgvArchivos.AllowUserToDeleteRows = False
        Me.dgvArchivos.AllowUserToResizeRows = False
        Me.dgvArchivos.BackgroundColor = System.Drawing.Color.White
        Me.dgvArchivos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvArchivos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvArchivos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvArchivos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvArchivos.ColumnHeadersHeight = 33
        Me.dgvArchivos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvArchivos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvArchivos.EnableHeadersVisualStyles = False
        Me.dgvArchivos.Location = New System.Drawing.Point(0, 0)
        Me.dgvArchivos.Margin = New System.Windows.Forms.Padding(10)
        Me.dgvArchivos.Name = "dgvArchivos"
        Me.dgvArchivos.RowHeadersVisible = False
        Me.dgvArchivos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvArchivos.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvArchivos.RowTemplate.Height = 18
        Me.dgvArchivos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvArchivos.ShowCellToolTips = False
        Me.dgvArchivos.ShowEditingIcon = False
        Me.dgvArchivos.Size = New System.Drawing.Size(354, 97)
        Me.dgvArchivos.TabIndex = 0
        Me.dgvArchivos.Tag = "sinborde"
        '
        'OcxBuscar1
        '
        Me.OcxBuscar1.BackColor = System.Drawing.Color.White
        Me.OcxBuscar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxBuscar1.Location = New System.Drawing.Point(0, 95)
        Me.OcxBuscar1.Name = "OcxBuscar1"
        Me.OcxBuscar1.Size = New System.Drawing.Size(362, 35)
        Me.OcxBuscar1.TabIndex = 22
        Me.OcxBuscar1.TabStop = False
        '
        'OcxComandos2
        '
        Me.OcxComandos2.BackColor = System.Drawing.Color.White
        Me.OcxComandos2.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxComandos2.Location = New System.Drawing.Point(0, 60)
        Me.OcxComandos2.MaximumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandos2.MinimumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandos2.Name = "OcxComandos2"
        Me.OcxComandos2.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.OcxComandos2.Size = New System.Drawing.Size(362, 35)
        Me.OcxComandos2.TabIndex = 20
        Me.OcxComandos2.TabStop = False
        '
        'OcxComandos1
        '
        Me.OcxComandos1.BackColor = System.Drawing.Color.White
        Me.OcxComandos1.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxComandos1.Location = New System.Drawing.Point(0, 25)
        Me.OcxComandos1.MaximumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandos1.MinimumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandos1.Name = "OcxComandos1"
        Me.OcxComandos1.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.OcxComandos1.Size = New System.Drawing.Size(362, 35)
        Me.OcxComandos1.TabIndex = 1
        Me.OcxComandos1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(362, 25)
        Me.ToolStrip1.TabIndex = 19
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Location = New System.Drawing.Point(312, 49)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel3.Size = New System.Drawing.Size(260, 300)
        Me.Panel3.TabIndex = 23
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.meses)
        Me.Panel2.Controls.Add(Me.Panel8)
        Me.Panel2.Controls.Add(Me.Panel40)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.Panel2.Size = New System.Drawing.Size(254, 294)
        Me.Panel2.TabIndex = 3
        '
        'meses
        '
        Me.meses.AutoSize = True
        Me.meses.Controls.Add(Me.opNOV)
        Me.meses.Controls.Add(Me.opDIC)
        Me.meses.Controls.Add(Me.opOCT)
        Me.meses.Controls.Add(Me.opSEP)
        Me.meses.Controls.Add(Me.opAGO)
        Me.meses.Controls.Add(Me.opJUL)
        Me.meses.Controls.Add(Me.opJUN)
        Me.meses.Controls.Add(Me.opMAY)
        Me.meses.Controls.Add(Me.opABR)
        Me.meses.Controls.Add(Me.opMAR)
        Me.meses.Controls.Add(Me.opFEB)
        Me.meses.Controls.Add(Me.opENE)
        Me.meses.Controls.Add(Me.RadioButton08)
        Me.meses.Controls.Add(Me.RadioButton04)
        Me.meses.Controls.Add(Me.RadioButton06)
        Me.meses.Controls.Add(Me.RadioButton07)
        Me.meses.Controls.Add(Me.RadioButton11)
        Me.meses.Controls.Add(Me.RadioButton12)
        Me.meses.Controls.Add(Me.RadioButton13)
        Me.meses.Controls.Add(Me.Label7)
        Me.meses.Dock = System.Windows.Forms.DockStyle.Top
        Me.meses.Location = New System.Drawing.Point(5, 176)
        Me.meses.Name = "meses"
        Me.meses.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.meses.Size = New System.Drawing.Size(225, 349)
        Me.meses.TabIndex = 1
        Me.meses.Tag = StringDecoder.GetString(-943585778)
        '
        'opNOV
        '
        Me.opNOV.AutoSize = True
        Me.opNOV.Dock = System.Windows.Forms.DockStyle.Top
        Me.opNOV.Location = New System.Drawing.Point(0, 322)
        Me.opNOV.Name = "opNOV"
        Me.opNOV.Size = New System.Drawing.Size(225, 17)
        Me.opNOV.TabIndex = 20
        Me.opNOV.TabStop = True
        Me.opNOV.Tag = "22"
        Me.opNOV.Text = "NOVIEMBRE"
        Me.opNOV.UseVisualStyleBackColor = True
        '
        'opDIC
        '
        Me.opDIC.AutoSize = True
        Me.opDIC.Dock = System.Windows.Forms.DockStyle.Top
        Me.opDIC.Location = New System.Drawing.Point(0, 305)
        Me.opDIC.Name = "opDIC"
        Me.opDIC.Size = New System.Drawing.Size(225, 17)
        Me.opDIC.TabIndex = 17
        Me.opDIC.TabStop = True
        Me.opDIC.Tag = "21"
        Me.opDIC.Text = "DICIEMBRE"
        Me.opDIC.UseVisualStyleBackColor = True
        '
        'opOCT
        '
        Me.opOCT.AutoSize = True
        Me.opOCT.Dock = System.Windows.Forms.DockStyle.Top
        Me.opOCT.Location = New System.Drawing.Point(0, 288)
        Me.opOCT.Name = "opOCT"
        Me.opOCT.Size = New System.Drawing.Size(225, 17)
        Me.opOCT.TabIndex = 16
        Me.opOCT.TabStop = True
        Me.opOCT.Tag = "20"
        Me.opOCT.Text = "OCTUBRE"
        Me.opOCT.UseVisualStyleBackColor = True
        '
        'opSEP
        '
        Me.opSEP.AutoSize = True
        Me.opSEP.Dock = System.Windows.Forms.DockStyle.Top
        Me.opSEP.Location = New System.Drawing.Point(0, 271)
        Me.opSEP.Name = "opSEP"
        Me.opSEP.Size = New System.Drawing.Size(225, 17)
        Me.opSEP.TabIndex = 15
        Me.opSEP.TabStop = True
        Me.opSEP.Tag = "19"
        Me.opSEP.Text = "SEPTIEMBRE"
        Me.opSEP.UseVisualStyleBackColor = True
        '
        'opAGO
        '
        Me.opAGO.AutoSize = True
        Me.opAGO.Dock = System.Windows.Forms.DockStyle.Top
        Me.opAGO.Location = New System.Drawing.Point(0, 254)
        Me.opAGO.Name = "opAGO"
        Me.opAGO.Size = New System.Drawing.Size(225, 17)
        Me.opAGO.TabIndex = 14
        Me.opAGO.TabStop = True
        Me.opAGO.Tag = "18"
        Me.opAGO.Text = "AGOSTO"
        Me.opAGO.UseVisualStyleBackColor = True
        '
        'opJUL
        '
        Me.opJUL.AutoSize = True
        Me.opJUL.Dock = System.Windows.Forms.DockStyle.Top
        Me.opJUL.Location = New System.Drawing.Point(0, 237)
        Me.opJUL.Name = "opJUL"
        Me.opJUL.Size = New System.Drawing.Size(225, 17)
        Me.opJUL.TabIndex = 13
        Me.opJUL.TabStop = True
        Me.opJUL.Tag = "17"
        Me.opJUL.Text = "JULIO"
        Me.opJUL.UseVisualStyleBackColor = True
        '
        'opJUN
        '
        Me.opJUN.AutoSize = True
        Me.opJUN.Dock = System.Windows.Forms.DockStyle.Top
        Me.opJUN.Location = New System.Drawing.Point(0, 220)
        Me.opJUN.Name = "opJUN"
        Me.opJUN.Size = New System.Drawing.Size(225, 17)
        Me.opJUN.TabIndex = 12
        Me.opJUN.TabStop = True
        Me.opJUN.Tag = "16"
        Me.opJUN.Text = "JUNIO"
        Me.opJUN.UseVisualStyleBackColor = True
        '
        'opMAY
        '
        Me.opMAY.AutoSize = True
        Me.opMAY.Dock = System.Windows.Forms.DockStyle.Top
        Me.opMAY.Location = New System.Drawing.Point(0, 203)
        Me.opMAY.Name = "opMAY"
        Me.opMAY.Size = New System.Drawing.Size(225, 17)
        Me.opMAY.TabIndex = 11
        Me.opMAY.TabStop = True
        Me.opMAY.Tag = "14"
        Me.opMAY.Text = "MAYO"
        Me.opMAY.UseVisualStyleBackColor = True
        '
        'opABR
        '
        Me.opABR.AutoSize = True
        Me.opABR.Dock = System.Windows.Forms.DockStyle.Top
        Me.opABR.Location = New System.Drawing.Point(0, 186)
        Me.opABR.Name = "opABR"
        Me.opABR.Size = New System.Drawing.Size(225, 17)
        Me.opABR.TabIndex = 10
        Me.opABR.TabStop = True
        Me.opABR.Tag = "12"
        Me.opABR.Text = "ABRIL"
        Me.opABR.UseVisualStyleBackColor = True
        '
        'opMAR
        '
        Me.opMAR.AutoSize = True
        Me.opMAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.opMAR.Location = New System.Drawing.Point(0, 169)
        Me.opMAR.Name = "opMAR"
        Me.opMAR.Size = New System.Drawing.Size(225, 17)
        Me.opMAR.TabIndex = 9
        Me.opMAR.TabStop = True
        Me.opMAR.Tag = "10"
        Me.opMAR.Text = "MARZO"
        Me.opMAR.UseVisualStyleBackColor = True
        '
        'opFEB
        '
        Me.opFEB.AutoSize = True
        Me.opFEB.Dock = System.Windows.Forms.DockStyle.Top
        Me.opFEB.Location = New System.Drawing.Point(0, 152)
        Me.opFEB.Name = "opFEB"
        Me.opFEB.Size = New System.Drawing.Size(225, 17)
        Me.opFEB.TabIndex = 8
        Me.opFEB.TabStop = True
        Me.opFEB.Tag = "9"
        Me.opFEB.Text = "FEBRERO"
        Me.opFEB.UseVisualStyleBackColor = True
        '
        'opENE
        '
        Me.opENE.AutoSize = True
        Me.opENE.Dock = System.Windows.Forms.DockStyle.Top
        Me.opENE.Location = New System.Drawing.Point(0, 135)
        Me.opENE.Name = "opENE"
        Me.opENE.Size = New System.Drawing.Size(225, 17)
        Me.opENE.TabIndex = 7
        Me.opENE.TabStop = True
        Me.opENE.Tag = "8"
        Me.opENE.Text = "ENERO"
        Me.opENE.UseVisualStyleBackColor = True
        '
        'RadioButton08
        '
        Me.RadioButton08.AutoSize = True
        Me.RadioButton08.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton08.Location = New System.Drawing.Point(0, 118)
        Me.RadioButton08.Name = "RadioButton08"
        Me.RadioButton08.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton08.TabIndex = 6
        Me.RadioButton08.TabStop = True
        Me.RadioButton08.Tag = "7"
        Me.RadioButton08.Text = ""
        Me.RadioButton08.UseVisualStyleBackColor = True
        '
        'RadioButton04
        '
        Me.RadioButton04.AutoSize = True
        Me.RadioButton04.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton04.Location = New System.Drawing.Point(0, 101)
        Me.RadioButton04.Name = "RadioButton04"
        Me.RadioButton04.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton04.TabIndex = 5
        Me.RadioButton04.TabStop = True
        Me.RadioButton04.Tag = "6"
        Me.RadioButton04.Text = ""
        Me.RadioButton04.UseVisualStyleBackColor = True
        '
        'RadioButton06
        '
        Me.RadioButton06.AutoSize = True
        Me.RadioButton06.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton06.Location = New System.Drawing.Point(0, 84)
        Me.RadioButton06.Name = "RadioButton06"
        Me.RadioButton06.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton06.TabIndex = 4
        Me.RadioButton06.TabStop = True
        Me.RadioButton06.Tag = "5"
        Me.RadioButton06.Text = ""
        Me.RadioButton06.UseVisualStyleBackColor = True
        '
        'RadioButton07
        '
        Me.RadioButton07.AutoSize = True
        Me.RadioButton07.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton07.Location = New System.Drawing.Point(0, 67)
        Me.RadioButton07.Name = "RadioButton07"
        Me.RadioButton07.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton07.TabIndex = 3
        Me.RadioButton07.TabStop = True
        Me.RadioButton07.Tag = "4"
        Me.RadioButton07.Text = ""
        Me.RadioButton07.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton11.Location = New System.Drawing.Point(0, 50)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton11.TabIndex = 2
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Tag = "3"
        Me.RadioButton11.Text = ""
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton12.Location = New System.Drawing.Point(0, 33)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton12.TabIndex = 1
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Tag = "2"
        Me.RadioButton12.Text = ""
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton13.Location = New System.Drawing.Point(0, 16)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton13.TabIndex = 0
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Tag = "1"
        Me.RadioButton13.Text = ""
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(225, 16)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "MES"
        '
        'Panel8
        '
        Me.Panel8.AutoSize = True
        Me.Panel8.Controls.Add(Me.opActivosCentral)
        Me.Panel8.Controls.Add(Me.opActivosPlataformas)
        Me.Panel8.Controls.Add(Me.opActivosRemotas)
        Me.Panel8.Controls.Add(Me.opActivosTerminal)
        Me.Panel8.Controls.Add(Me.opActivosTablets)
        Me.Panel8.Controls.Add(Me.Label2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(5, 65)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel8.Size = New System.Drawing.Size(225, 111)
        Me.Panel8.TabIndex = 0
        Me.Panel8.Tag = StringDecoder.GetString(-943572923)
        '
        'opActivosCentral
        '
        Me.opActivosCentral.AutoSize = True
        Me.opActivosCentral.Dock = System.Windows.Forms.DockStyle.Top
        Me.opActivosCentral.Location = New System.Drawing.Point(0, 84)
        Me.opActivosCentral.Name = "opActivosCentral"
        Me.opActivosCentral.Size = New System.Drawing.Size(225, 17)
        Me.opActivosCentral.TabIndex = 4
        Me.opActivosCentral.TabStop = True
        Me.opActivosCentral.Tag = "5"
        Me.opActivosCentral.Text = "SERVICIOS DE ALARMA GENERAL"
        Me.opActivosCentral.UseVisualStyleBackColor = True
        '
        'opActivosPlataformas
        '
        Me.opActivosPlataformas.AutoSize = True
        Me.opActivosPlataformas.Dock = System.Windows.Forms.DockStyle.Top
        Me.opActivosPlataformas.Location = New System.Drawing.Point(0, 67)
        Me.opActivosPlataformas.Name = "opActivosPlataformas"
        Me.opActivosPlataformas.Size = New System.Drawing.Size(225, 17)
        Me.opActivosPlataformas.TabIndex = 3
        Me.opActivosPlataformas.TabStop = True
        Me.opActivosPlataformas.Tag = "4"
        Me.opActivosPlataformas.Text = "PLATAFORMAS"
        Me.opActivosPlataformas.UseVisualStyleBackColor = True
        '
        'opActivosRemotas
        '
        Me.opActivosRemotas.AutoSize = True
        Me.opActivosRemotas.Dock = System.Windows.Forms.DockStyle.Top
        Me.opActivosRemotas.Location = New System.Drawing.Point(0, 50)
        Me.opActivosRemotas.Name = "opActivosRemotas"
        Me.opActivosRemotas.Size = New System.Drawing.Size(225, 17)
        Me.opActivosRemotas.TabIndex = 2
        Me.opActivosRemotas.TabStop = True
        Me.opActivosRemotas.Tag = "3"
        Me.opActivosRemotas.Text = "LICENCIAS REMOTA"
        Me.opActivosRemotas.UseVisualStyleBackColor = True
        '
        'opActivosTerminal
        '
        Me.opActivosTerminal.AutoSize = True
        Me.opActivosTerminal.Dock = System.Windows.Forms.DockStyle.Top
        Me.opActivosTerminal.Location = New System.Drawing.Point(0, 33)
        Me.opActivosTerminal.Name = "opActivosTerminal"
        Me.opActivosTerminal.Size = New System.Drawing.Size(225, 17)
        Me.opActivosTerminal.TabIndex = 1
        Me.opActivosTerminal.TabStop = True
        Me.opActivosTerminal.Tag = "2"
        Me.opActivosTerminal.Text = "LICENCIAS DE TERMINAL WEB"
        Me.opActivosTerminal.UseVisualStyleBackColor = True
        '
        'opActivosTablets
        '
        Me.opActivosTablets.AutoSize = True
        Me.opActivosTablets.Dock = System.Windows.Forms.DockStyle.Top
        Me.opActivosTablets.Location = New System.Drawing.Point(0, 16)
        Me.opActivosTablets.Name = "opActivosTablets"
        Me.opActivosTablets.Size = New System.Drawing.Size(225, 17)
        Me.opActivosTablets.TabIndex = 0
        Me.opActivosTablets.TabStop = True
        Me.opActivosTablets.Tag = "1"
        Me.opActivosTablets.Text = "TABLETS"
        Me.opActivosTablets.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(225, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "SISTEMA"
        '
        'Panel40
        '
        Me.Panel40.AutoSize = True
        Me.Panel40.Controls.Add(Me.ckPlantaEsp)
        Me.Panel40.Controls.Add(Me.ckSoloActivas)
        Me.Panel40.Controls.Add(Me.Label10)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(5, 5)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel40.Size = New System.Drawing.Size(225, 60)
        Me.Panel40.TabIndex = 2
        Me.Panel40.Tag = "SinColor"
        '
        'ckPlantaEsp
        '
        Me.ckPlantaEsp.AutoSize = True
        Me.ckPlantaEsp.Dock = System.Windows.Forms.DockStyle.Top
        Me.ckPlantaEsp.Location = New System.Drawing.Point(0, 33)
        Me.ckPlantaEsp.Name = "ckPlantaEsp"
        Me.ckPlantaEsp.Size = New System.Drawing.Size(225, 17)
        Me.ckPlantaEsp.TabIndex = 1
        Me.ckPlantaEsp.Tag = StringDecoder.GetString(-943558761)
        Me.ckPlantaEsp.Text = "CON PLANTA ESPECIAL"
        Me.ckPlantaEsp.UseVisualStyleBackColor = True
        '
        'ckSoloActivas
        '
        Me.ckSoloActivas.AutoSize = True
        Me.ckSoloActivas.Dock = System.Windows.Forms.DockStyle.Top
        Me.ckSoloActivas.Location = New System.Drawing.Point(0, 16)
        Me.ckSoloActivas.Name = "ckSoloActivas"
        Me.ckSoloActivas.Size = New System.Drawing.Size(225, 17)
        Me.ckSoloActivas.TabIndex = 0
        Me.ckSoloActivas.Tag = StringDecoder.GetString(-943559491)
        Me.ckSoloActivas.Text = "SOLO SUCURSALES ACTIVAS"
        Me.ckSoloActivas.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(225, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "OPCIONES"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Location = New System.Drawing.Point(534, 368)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel5.Size = New System.Drawing.Size(347, 82)
        Me.Panel5.TabIndex = 29
        '
        'Panel6
        '
        Me.Panel6.AutoSize = True
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.OcxCodigoCliente1)
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.Panel6.Size = New System.Drawing.Size(341, 76)
        Me.Panel6.TabIndex = 3
        '
        'OcxCodigoCliente1
        '
        Me.OcxCodigoCliente1.AutoScroll = True
        Me.OcxCodigoCliente1.BackColor = System.Drawing.SystemColors.Window
        Me.OcxCodigoCliente1.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxCodigoCliente1.IndiceCliente = CType(0, Long)
        Me.OcxCodigoCliente1.IndiceDireccion = CType(0, Long)
        Me.OcxCodigoCliente1.Location = New System.Drawing.Point(5, 49)
        Me.OcxCodigoCliente1.MostrarDireccion = False
        Me.OcxCodigoCliente1.Name = "OcxCodigoCliente1"
        Me.OcxCodigoCliente1.Size = New System.Drawing.Size(296, 20)
        Me.OcxCodigoCliente1.TabIndex = 1
        '
        'Panel7
        '
        Me.Panel7.AutoSize = True
        Me.Panel7.Controls.Add(Me.RadioButton2)
        Me.Panel7.Controls.Add(Me.RadioButton1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(5, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel7.Size = New System.Drawing.Size(329, 44)
        Me.Panel7.TabIndex = 0
        Me.Panel7.Tag = StringDecoder.GetString(-943585393)
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton2.Location = New System.Drawing.Point(0, 17)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(329, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Tag = "2"
        Me.RadioButton2.Text = "NO MOSTRAR"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton1.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(329, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Tag = "1"
        Me.RadioButton1.Text = "MOSTRAR CLIENTES"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'frm_rOrdenesTrabajo
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "frm_rOrdenesTrabajo"
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.Panel5, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvArchivos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.meses.ResumeLayout(False)
        Me.meses.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
