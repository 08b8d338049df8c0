<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rAgenda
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.tabVentas = New System.Windows.Forms.TabControl()
        Me.tabDetallado = New System.Windows.Forms.TabPage()
        Me.dgvDetallado = New System.Windows.Forms.DataGridView()
        Me.bscFiltro = New DrataLor.ocxBuscar()
        Me.cmcComandos = New DrataLor.ocxComandos()
        Me.tlsMenu = New System.Windows.Forms.ToolStrip()
        Me.pnlConfigurarArbol = New System.Windows.Forms.Panel()
        Me.pnlConfigurarFechasPrincipal = New System.Windows.Forms.Panel()
        Me.pnlReportePerfil = New System.Windows.Forms.Panel()
        Me.rdbTrabajado = New System.Windows.Forms.RadioButton()
        Me.rdbTiempoMuerto = New System.Windows.Forms.RadioButton()
        Me.rdbEstructura = New System.Windows.Forms.RadioButton()
        Me.rdbTotal = New System.Windows.Forms.RadioButton()
        Me.rdbProducto = New System.Windows.Forms.RadioButton()
        Me.rdbCliente = New System.Windows.Forms.RadioButton()
        Me.rdbSucursal = New System.Windows.Forms.RadioButton()
        Me.rdbFlujoTrabajo = New System.Windows.Forms.RadioButton()
        Me.lblTituloReportePerfil = New System.Windows.Forms.Label()
        Me.pnlConfigurarFechas = New System.Windows.Forms.Panel()
        Me.ocxSeleccionFecha = New DrataLor.ocxSeleccionFecha()
        Me.pnlPrincipal.SuspendLayout()
        Me.tabVentas.SuspendLayout()
        Me.tabDetallado.SuspendLayout()
        CType(Me.dgvDetallado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConfigurarArbol.SuspendLayout()
        Me.pnlConfigurarFechasPrincipal.SuspendLayout()
        Me.pnlReportePerfil.SuspendLayout()
        Me.pnlConfigurarFechas.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrincipal.Controls.Add(Me.tabVentas)
        Me.pnlPrincipal.Controls.Add(Me.bscFiltro)
        Me.pnlPrincipal.Controls.Add(Me.cmcComandos)
        Me.pnlPrincipal.Controls.Add(Me.tlsMenu)
        Me.pnlPrincipal.Location = New System.Drawing.Point(31, 98)
        Me.pnlPrincipal.Name = StringDecoder.GetString(-943684543)
        Me.pnlPrincipal.Size = New System.Drawing.Size(364, 255)
        Me.pnlPrincipal.TabIndex = 43
        '
        'tabVentas
        '
        Me.tabVentas.Controls.Add(Me.tabDetallado)
        Me.tabVentas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabVentas.Location = New System.Drawing.Point(0, 95)
        Me.tabVentas.Name = StringDecoder.GetString(-943586072)
        Me.tabVentas.SelectedIndex = 0
        Me.tabVentas.Size = New System.Drawing.Size(362, 158)
        Me.tabVentas.TabIndex = 0
        '
        'tabDetallado
        '
        Me.tabDetallado.Controls.Add(Me.dgvDetallado)
        Me.tabDetallado.Location = New System.Drawing.Point(4, 22)
        Me.tabDetallado.Name = StringDecoder.GetString(-943586056)
        Me.tabDetallado.Size = New System.Drawing.Size(354, 132)
        Me.tabDetallado.TabIndex = 1
        Me.tabDetallado.Text = StringDecoder.GetString(-943585536)
        Me.tabDetallado.UseVisualStyleBackColor = True
        '
        'dgvDetallado
        '
        Me.dgvDetallado.AllowUserToAddRows = False
        Me.dgvDetallado.AllowUserToDeleteRows = False
        Me.dgvDetallado.AllowUserToResizeRows = False
        Me.dgvDetallado.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetallado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetallado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvDetallado.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDetallado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetallado.ColumnHeadersHeight = 33
        Me.dgvDetallado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDetallado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetallado.EnableHeadersVisualStyles = False
        Me.dgvDetallado.Location = New System.Drawing.Point(0, 0)
        Me.dgvDetallado.Margin = New System.Windows.Forms.Padding(10)
        Me.dgvDetallado.Name = "dgvDatos"
        Me.dgvDetallado.RowHeadersVisible = False
        Me.dgvDetallado.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetallado.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDetallado.RowTemplate.Height = 18
        Me.dgvDetallado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetallado.ShowCellToolTips = False
        Me.dgvDetallado.ShowEditingIcon = False
        Me.dgvDetallado.Size = New System.Drawing.Size(354, 132)
        Me.dgvDetallado.TabIndex = 0
        Me.dgvDetallado.Tag = StringDecoder.GetString(-943711661)
        '
        'bscFiltro
        '
        Me.bscFiltro.BackColor = System.Drawing.Color.White
        Me.bscFiltro.Dock = System.Windows.Forms.DockStyle.Top
        Me.bscFiltro.Location = New System.Drawing.Point(0, 60)
        Me.bscFiltro.Name = StringDecoder.GetString(-943671880)
        Me.bscFiltro.Size = New System.Drawing.Size(362, 35)
        Me.bscFiltro.TabIndex = 22
        Me.bscFiltro.TabStop = False
        '
        'cmcComandos
        '
        Me.cmcComandos.BackColor = System.Drawing.Color.White
        Me.cmcComandos.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmcComandos.Location = New System.Drawing.Point(0, 25)
        Me.cmcComandos.MaximumSize = New System.Drawing.Size(0, 35)
        Me.cmcComandos.MinimumSize = New System.Drawing.Size(0, 35)
        Me.cmcComandos.Name = StringDecoder.GetString(-943585490)
        Me.cmcComandos.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.cmcComandos.Size = New System.Drawing.Size(362, 35)
        Me.cmcComandos.TabIndex = 1
        Me.cmcComandos.TabStop = False
        '
        'tlsMenu
        '
        Me.tlsMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsMenu.Location = New System.Drawing.Point(0, 0)
        Me.tlsMenu.Name = StringDecoder.GetString(-943681590)
        Me.tlsMenu.ShowItemToolTips = False
        Me.tlsMenu.Size = New System.Drawing.Size(362, 25)
        Me.tlsMenu.TabIndex = 19
        '
        'pnlConfigurarArbol
        '
        Me.pnlConfigurarArbol.Controls.Add(Me.pnlConfigurarFechasPrincipal)
        Me.pnlConfigurarArbol.Location = New System.Drawing.Point(463, 56)
        Me.pnlConfigurarArbol.Name = StringDecoder.GetString(-943598537)
        Me.pnlConfigurarArbol.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlConfigurarArbol.Size = New System.Drawing.Size(260, 300)
        Me.pnlConfigurarArbol.TabIndex = 41
        '
        'pnlConfigurarFechasPrincipal
        '
        Me.pnlConfigurarFechasPrincipal.AutoScroll = True
        Me.pnlConfigurarFechasPrincipal.BackColor = System.Drawing.Color.White
        Me.pnlConfigurarFechasPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConfigurarFechasPrincipal.Controls.Add(Me.pnlReportePerfil)
        Me.pnlConfigurarFechasPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlConfigurarFechasPrincipal.Location = New System.Drawing.Point(3, 3)
        Me.pnlConfigurarFechasPrincipal.Name = StringDecoder.GetString(-943598497)
        Me.pnlConfigurarFechasPrincipal.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.pnlConfigurarFechasPrincipal.Size = New System.Drawing.Size(254, 294)
        Me.pnlConfigurarFechasPrincipal.TabIndex = 3
        '
        'pnlReportePerfil
        '
        Me.pnlReportePerfil.AutoSize = True
        Me.pnlReportePerfil.Controls.Add(Me.rdbTrabajado)
        Me.pnlReportePerfil.Controls.Add(Me.rdbTiempoMuerto)
        Me.pnlReportePerfil.Controls.Add(Me.rdbEstructura)
        Me.pnlReportePerfil.Controls.Add(Me.rdbTotal)
        Me.pnlReportePerfil.Controls.Add(Me.rdbProducto)
        Me.pnlReportePerfil.Controls.Add(Me.rdbCliente)
        Me.pnlReportePerfil.Controls.Add(Me.rdbSucursal)
        Me.pnlReportePerfil.Controls.Add(Me.rdbFlujoTrabajo)
        Me.pnlReportePerfil.Controls.Add(Me.lblTituloReportePerfil)
        Me.pnlReportePerfil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlReportePerfil.Location = New System.Drawing.Point(5, 5)
        Me.pnlReportePerfil.Name = StringDecoder.GetString(-943585281)
        Me.pnlReportePerfil.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlReportePerfil.Size = New System.Drawing.Size(242, 162)
        Me.pnlReportePerfil.TabIndex = 2
        Me.pnlReportePerfil.Tag = "Perfil"
        '
        'rdbTrabajado
        '
        Me.rdbTrabajado.AutoSize = True
        Me.rdbTrabajado.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbTrabajado.Location = New System.Drawing.Point(0, 135)
        Me.rdbTrabajado.Name = StringDecoder.GetString(-943585764)
        Me.rdbTrabajado.Size = New System.Drawing.Size(242, 17)
        Me.rdbTrabajado.TabIndex = 12
        Me.rdbTrabajado.TabStop = True
        Me.rdbTrabajado.Tag = StringDecoder.GetString(-943585759)
        Me.rdbTrabajado.Text = StringDecoder.GetString(-943635802)
        Me.rdbTrabajado.UseVisualStyleBackColor = True
        '
        'rdbTiempoMuerto
        '
        Me.rdbTiempoMuerto.AutoSize = True
        Me.rdbTiempoMuerto.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbTiempoMuerto.Location = New System.Drawing.Point(0, 118)
        Me.rdbTiempoMuerto.Name = StringDecoder.GetString(-943585666)
        Me.rdbTiempoMuerto.Size = New System.Drawing.Size(242, 17)
        Me.rdbTiempoMuerto.TabIndex = 11
        Me.rdbTiempoMuerto.TabStop = True
        Me.rdbTiempoMuerto.Tag = StringDecoder.GetString(-943585661)
        Me.rdbTiempoMuerto.Text = StringDecoder.GetString(-943584880)
        Me.rdbTiempoMuerto.UseVisualStyleBackColor = True
        '
        'rdbEstructura
        '
        Me.rdbEstructura.AutoSize = True
        Me.rdbEstructura.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbEstructura.Location = New System.Drawing.Point(0, 101)
        Me.rdbEstructura.Name = StringDecoder.GetString(-943585637)
        Me.rdbEstructura.Size = New System.Drawing.Size(242, 17)
        Me.rdbEstructura.TabIndex = 6
        Me.rdbEstructura.TabStop = True
        Me.rdbEstructura.Tag = StringDecoder.GetString(-943624215)
        Me.rdbEstructura.Text = StringDecoder.GetString(-943584839)
        Me.rdbEstructura.UseVisualStyleBackColor = True
        '
        'rdbTotal
        '
        Me.rdbTotal.AutoSize = True
        Me.rdbTotal.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbTotal.Location = New System.Drawing.Point(0, 84)
        Me.rdbTotal.Name = StringDecoder.GetString(-943585616)
        Me.rdbTotal.Size = New System.Drawing.Size(242, 17)
        Me.rdbTotal.TabIndex = 4
        Me.rdbTotal.TabStop = True
        Me.rdbTotal.Tag = StringDecoder.GetString(-943585595)
        Me.rdbTotal.Text = StringDecoder.GetString(-943585571)
        Me.rdbTotal.UseVisualStyleBackColor = True
        '
        'rdbProducto
        '
        Me.rdbProducto.AutoSize = True
        Me.rdbProducto.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbProducto.Location = New System.Drawing.Point(0, 67)
        Me.rdbProducto.Name = StringDecoder.GetString(-943585577)
        Me.rdbProducto.Size = New System.Drawing.Size(242, 17)
        Me.rdbProducto.TabIndex = 3
        Me.rdbProducto.TabStop = True
        Me.rdbProducto.Tag = StringDecoder.GetString(-943598475)
        Me.rdbProducto.Text = "cabVencimiento"
        Me.rdbProducto.UseVisualStyleBackColor = True
        '
        'rdbCliente
        '
        Me.rdbCliente.AutoSize = True
        Me.rdbCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbCliente.Location = New System.Drawing.Point(0, 50)
        Me.rdbCliente.Name = StringDecoder.GetString(-943585683)
        Me.rdbCliente.Size = New System.Drawing.Size(242, 17)
        Me.rdbCliente.TabIndex = 2
        Me.rdbCliente.TabStop = True
        Me.rdbCliente.Tag = StringDecoder.GetString(-943598433)
        Me.rdbCliente.Text = StringDecoder.GetString(-943584832)
        Me.rdbCliente.UseVisualStyleBackColor = True
        '
        'rdbSucursal
        '
        Me.rdbSucursal.AutoSize = True
        Me.rdbSucursal.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbSucursal.Location = New System.Drawing.Point(0, 33)
        Me.rdbSucursal.Name = StringDecoder.GetString(-943585544)
        Me.rdbSucursal.Size = New System.Drawing.Size(242, 17)
        Me.rdbSucursal.TabIndex = 1
        Me.rdbSucursal.TabStop = True
        Me.rdbSucursal.Tag = StringDecoder.GetString(-943598407)
        Me.rdbSucursal.Text = StringDecoder.GetString(-943580824)
        Me.rdbSucursal.UseVisualStyleBackColor = True
        '
        'rdbFlujoTrabajo
        '
        Me.rdbFlujoTrabajo.AutoSize = True
        Me.rdbFlujoTrabajo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbFlujoTrabajo.Location = New System.Drawing.Point(0, 16)
        Me.rdbFlujoTrabajo.Name = StringDecoder.GetString(-943587056)
        Me.rdbFlujoTrabajo.Size = New System.Drawing.Size(242, 17)
        Me.rdbFlujoTrabajo.TabIndex = 0
        Me.rdbFlujoTrabajo.TabStop = True
        Me.rdbFlujoTrabajo.Tag = StringDecoder.GetString(-943702969)
        Me.rdbFlujoTrabajo.Text = StringDecoder.GetString(-943587035)
        Me.rdbFlujoTrabajo.UseVisualStyleBackColor = True
        '
        'lblTituloReportePerfil
        '
        Me.lblTituloReportePerfil.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloReportePerfil.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloReportePerfil.Location = New System.Drawing.Point(0, 0)
        Me.lblTituloReportePerfil.Name = StringDecoder.GetString(-943667754)
        Me.lblTituloReportePerfil.Size = New System.Drawing.Size(242, 16)
        Me.lblTituloReportePerfil.TabIndex = 10
        Me.lblTituloReportePerfil.Text = StringDecoder.GetString(-943586999)
        '
        'pnlConfigurarFechas
        '
        Me.pnlConfigurarFechas.Controls.Add(Me.ocxSeleccionFecha)
        Me.pnlConfigurarFechas.Location = New System.Drawing.Point(729, 22)
        Me.pnlConfigurarFechas.Name = StringDecoder.GetString(-943587211)
        Me.pnlConfigurarFechas.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlConfigurarFechas.Size = New System.Drawing.Size(245, 243)
        Me.pnlConfigurarFechas.TabIndex = 40
        Me.pnlConfigurarFechas.Visible = False
        '
        'ocxSeleccionFecha
        '
        Me.ocxSeleccionFecha.AutoSize = True
        Me.ocxSeleccionFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxSeleccionFecha.Location = New System.Drawing.Point(3, 3)
        Me.ocxSeleccionFecha.Name = "Buscar"
        Me.ocxSeleccionFecha.Size = New System.Drawing.Size(239, 237)
        Me.ocxSeleccionFecha.TabIndex = 0
        '
        'frm_rAgenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.pnlConfigurarArbol)
        Me.Controls.Add(Me.pnlConfigurarFechas)
        Me.Name = "Frm_rAgenda"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnlConfigurarFechas, 0)
        Me.Controls.SetChildIndex(Me.pnlConfigurarArbol, 0)
        Me.Controls.SetChildIndex(Me.pnlPrincipal, 0)
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlPrincipal.PerformLayout()
        Me.tabVentas.ResumeLayout(False)
        Me.tabDetallado.ResumeLayout(False)
        CType(Me.dgvDetallado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConfigurarArbol.ResumeLayout(False)
        Me.pnlConfigurarFechasPrincipal.ResumeLayout(False)
        Me.pnlConfigurarFechasPrincipal.PerformLayout()
        Me.pnlReportePerfil.ResumeLayout(False)
        Me.pnlReportePerfil.PerformLayout()
        Me.pnlConfigurarFechas.ResumeLayout(False)
        Me.pnlConfigurarFechas.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents tabVentas As System.Windows.Forms.TabControl
    Friend WithEvents tabDetallado As System.Windows.Forms.TabPage
    Friend WithEvents dgvDetallado As System.Windows.Forms.DataGridView
    Friend WithEvents bscFiltro As DrataLor.ocxBuscar
    Friend WithEvents cmcComandos As DrataLor.ocxComandos
    Friend WithEvents tlsMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlConfigurarArbol As System.Windows.Forms.Panel
    Friend WithEvents pnlConfigurarFechasPrincipal As System.Windows.Forms.Panel
    Friend WithEvents pnlReportePerfil As System.Windows.Forms.Panel
    Friend WithEvents rdbEstructura As System.Windows.Forms.RadioButton
    Friend WithEvents rdbTotal As System.Windows.Forms.RadioButton
    Friend WithEvents rdbProducto As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCliente As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSucursal As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFlujoTrabajo As System.Windows.Forms.RadioButton
    Friend WithEvents lblTituloReportePerfil As System.Windows.Forms.Label
    Friend WithEvents pnlConfigurarFechas As System.Windows.Forms.Panel
    Friend WithEvents ocxSeleccionFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents rdbTiempoMuerto As System.Windows.Forms.RadioButton
    Friend WithEvents rdbTrabajado As System.Windows.Forms.RadioButton

End Class
