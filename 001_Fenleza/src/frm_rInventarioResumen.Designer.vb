<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rInventarioResumen
    Inherits Fenleza.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ' NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    ' Se puede modificar usando el Diseñador de Windows Forms.  
    ' No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlAplicar = New System.Windows.Forms.Panel()
        Me.pnlSeleccion = New System.Windows.Forms.Panel()
        Me.pnlTipoOrden = New System.Windows.Forms.Panel()
        Me.rbCodigo = New System.Windows.Forms.RadioButton()
        Me.rbPreciodiferente = New System.Windows.Forms.RadioButton()
        Me.rbNombres = New System.Windows.Forms.RadioButton()
        Me.lblSeleccionaAgrupado = New System.Windows.Forms.Label()
        Me.pnlCamposFiltro = New System.Windows.Forms.Panel()
        Me.chkExcelManual = New System.Windows.Forms.CheckBox()
        Me.chkExcelPluging = New System.Windows.Forms.CheckBox()
        Me.lblResultados = New System.Windows.Forms.Label()
        Me.pnlFiltro = New System.Windows.Forms.Panel()
        Me.pnlCamposBuscar = New System.Windows.Forms.Panel()
        Me.ptlConfiguracionBuscar = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dgRango = New System.Windows.Forms.DataGridView()
        Me.buscador = New DrataLor.ocxBuscar()
        Me.accComandos = New DrataLor.ocxComandos()
        Me.Visor = New System.Windows.Forms.ToolStrip()
        Me.pnlValores = New System.Windows.Forms.Panel()
        Me.config_fecha = New DrataLor.ocxSeleccionFecha()
        Me.chkEjecutar = New System.Windows.Forms.CheckBox()
        Me.pnlAplicar.SuspendLayout()
        Me.pnlSeleccion.SuspendLayout()
        Me.pnlTipoOrden.SuspendLayout()
        Me.pnlCamposFiltro.SuspendLayout()
        Me.pnlFiltro.SuspendLayout()
        Me.ptlConfiguracionBuscar.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgRango, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlValores.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlAplicar
        '
        Me.pnlAplicar.Controls.Add(Me.pnlSeleccion)
        Me.pnlAplicar.Location = New System.Drawing.Point(395, 84)
        Me.pnlAplicar.Name = "pnlAplicar"
        Me.pnlAplicar.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlAplicar.Size = New System.Drawing.Size(260, 300)
        Me.pnlAplicar.TabIndex = 28
        '
        'pnlSeleccion
        '
        Me.pnlSeleccion.BackColor = System.Drawing.Color.White
        Me.pnlSeleccion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSeleccion.Controls.Add(Me.pnlTipoOrden)
        Me.pnlSeleccion.Controls.Add(Me.pnlCamposFiltro)
        Me.pnlSeleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeleccion.Location = New System.Drawing.Point(3, 3)
        Me.pnlSeleccion.Name = "pnlSeleccion"
        Me.pnlSeleccion.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.pnlSeleccion.Size = New System.Drawing.Size(254, 294)
        Me.pnlSeleccion.TabIndex = 3
        '
        'pnlTipoOrden
        '
        Me.pnlTipoOrden.AutoSize = True
        Me.pnlTipoOrden.Controls.Add(Me.rbCodigo)
        Me.pnlTipoOrden.Controls.Add(Me.rbPreciodiferente)
        Me.pnlTipoOrden.Controls.Add(Me.rbNombres)
        Me.pnlTipoOrden.Controls.Add(Me.lblSeleccionaAgrupado)
        Me.pnlTipoOrden.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoOrden.Location = New System.Drawing.Point(5, 82)
        Me.pnlTipoOrden.Name = "pnlTipoOrden"
        Me.pnlTipoOrden.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlTipoOrden.Size = New System.Drawing.Size(242, 77)
        Me.pnlTipoOrden.TabIndex = 0
        Me.pnlTipoOrden.Tag = "pnlTipoOrden"
        '
        'rbCodigo
        '
        Me.rbCodigo.AutoSize = True
        Me.rbCodigo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbCodigo.Location = New System.Drawing.Point(0, 50)
        Me.rbCodigo.Name = "rbCodigo"
        Me.rbCodigo.Size = New System.Drawing.Size(242, 17)
        Me.rbCodigo.TabIndex = 11
        Me.rbCodigo.TabStop = True
        Me.rbCodigo.Tag = "5"
        Me.rbCodigo.Text = "rbCodigo"
        Me.rbCodigo.UseVisualStyleBackColor = True
        '
        'rbPreciodiferente
        '
        Me.rbPreciodiferente.AutoSize = True
        Me.rbPreciodiferente.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbPreciodiferente.Location = New System.Drawing.Point(0, 33)
        Me.rbPreciodiferente.Name = "rbPreciodiferente"
        Me.rbPreciodiferente.Size = New System.Drawing.Size(242, 17)
        Me.rbPreciodiferente.TabIndex = 2
        Me.rbPreciodiferente.TabStop = True
        Me.rbPreciodiferente.Tag = "2"
        Me.rbPreciodiferente.Text = "PrecioDiferente"
        Me.rbPreciodiferente.UseVisualStyleBackColor = True
        '
        'rbNombres
        '
        Me.rbNombres.AutoSize = True
        Me.rbNombres.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbNombres.Location = New System.Drawing.Point(0, 16)
        Me.rbNombres.Name = "rbNombres"
        Me.rbNombres.Size = New System.Drawing.Size(242, 17)
        Me.rbNombres.TabIndex = 0
        Me.rbNombres.TabStop = True
        Me.rbNombres.Tag = "-1"
        Me.rbNombres.Text = "Nombre Artículo"
        Me.rbNombres.UseVisualStyleBackColor = True
        '
        'lblSeleccionaAgrupado
        '
        Me.lblSeleccionaAgrupado.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSeleccionaAgrupado.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeleccionaAgrupado.Location = New System.Drawing.Point(0, 0)
        Me.lblSeleccionaAgrupado.Name = "lblSeleccionaAgrupado"
        Me.lblSeleccionaAgrupado.Size = New System.Drawing.Size(242, 16)
        Me.lblSeleccionaAgrupado.TabIndex = 10
        Me.lblSeleccionaAgrupado.Text = "Seleccion de campos agrupados"
        '
        'pnlCamposFiltro
        '
        Me.pnlCamposFiltro.AutoSize = True
        Me.pnlCamposFiltro.Controls.Add(Me.chkEjecutar)
        Me.pnlCamposFiltro.Controls.Add(Me.chkExcelManual)
        Me.pnlCamposFiltro.Controls.Add(Me.chkExcelPluging)
        Me.pnlCamposFiltro.Controls.Add(Me.lblResultados)
        Me.pnlCamposFiltro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCamposFiltro.Location = New System.Drawing.Point(5, 5)
        Me.pnlCamposFiltro.Name = "pnlCamposFiltro"
        Me.pnlCamposFiltro.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlCamposFiltro.Size = New System.Drawing.Size(242, 77)
        Me.pnlCamposFiltro.TabIndex = 5
        Me.pnlCamposFiltro.Tag = "0"
        '
        'chkExcelManual
        '
        Me.chkExcelManual.AutoSize = True
        Me.chkExcelManual.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkExcelManual.Location = New System.Drawing.Point(0, 33)
        Me.chkExcelManual.Name = "chkExcelManual"
        Me.chkExcelManual.Size = New System.Drawing.Size(242, 17)
        Me.chkExcelManual.TabIndex = 1
        Me.chkExcelManual.Tag = "chkExcelManual"
        Me.chkExcelManual.Text = "Exportar a Excel"
        Me.chkExcelManual.UseVisualStyleBackColor = True
        '
        'chkExcelPluging
        '
        Me.chkExcelPluging.AutoSize = True
        Me.chkExcelPluging.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkExcelPluging.Location = New System.Drawing.Point(0, 16)
        Me.chkExcelPluging.Name = "chkExcelPluging"
        Me.chkExcelPluging.Size = New System.Drawing.Size(242, 17)
        Me.chkExcelPluging.TabIndex = 0
        Me.chkExcelPluging.Tag = "chkExcelPluging"
        Me.chkExcelPluging.Text = "Exportar a Excel"
        Me.chkExcelPluging.UseVisualStyleBackColor = True
        '
        'lblResultados
        '
        Me.lblResultados.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblResultados.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultados.Location = New System.Drawing.Point(0, 0)
        Me.lblResultados.Name = "lblResultados"
        Me.lblResultados.Size = New System.Drawing.Size(242, 16)
        Me.lblResultados.TabIndex = 10
        Me.lblResultados.Text = "Resultados"
        '
        'pnlFiltro
        '
        Me.pnlFiltro.Controls.Add(Me.pnlCamposBuscar)
        Me.pnlFiltro.Location = New System.Drawing.Point(79, 81)
        Me.pnlFiltro.Name = "pnlFiltro"
        Me.pnlFiltro.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlFiltro.Size = New System.Drawing.Size(260, 300)
        Me.pnlFiltro.TabIndex = 27
        '
        'pnlCamposBuscar
        '
        Me.pnlCamposBuscar.AutoScroll = True
        Me.pnlCamposBuscar.BackColor = System.Drawing.Color.White
        Me.pnlCamposBuscar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCamposBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCamposBuscar.Location = New System.Drawing.Point(3, 3)
        Me.pnlCamposBuscar.Name = "pnlCamposBuscar"
        Me.pnlCamposBuscar.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.pnlCamposBuscar.Size = New System.Drawing.Size(254, 294)
        Me.pnlCamposBuscar.TabIndex = 3
        Me.pnlCamposBuscar.Tag = "pnlCamposBuscar"
        '
        'ptlConfiguracionBuscar
        '
        Me.ptlConfiguracionBuscar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ptlConfiguracionBuscar.Controls.Add(Me.TabControl1)
        Me.ptlConfiguracionBuscar.Controls.Add(Me.buscador)
        Me.ptlConfiguracionBuscar.Controls.Add(Me.accComandos)
        Me.ptlConfiguracionBuscar.Controls.Add(Me.Visor)
        Me.ptlConfiguracionBuscar.Location = New System.Drawing.Point(710, 93)
        Me.ptlConfiguracionBuscar.Name = "ptlConfiguracionBuscar"
        Me.ptlConfiguracionBuscar.Size = New System.Drawing.Size(344, 189)
        Me.ptlConfiguracionBuscar.TabIndex = 26
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 95)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(342, 92)
        Me.TabControl1.TabIndex = 21
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgRango)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(334, 66)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dgRango
        '
        Me.dgRango.AllowUserToAddRows = False
        Me.dgRango.AllowUserToDeleteRows = False
        Me.dgRango.AllowUserToResizeRows = False
        Me.dgRango.BackgroundColor = System.Drawing.Color.White
        Me.dgRango.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgRango.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgRango.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgRango.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgRango.ColumnHeadersHeight = 33
        Me.dgRango.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgRango.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgRango.EnableHeadersVisualStyles = False
        Me.dgRango.Location = New System.Drawing.Point(0, 0)
        Me.dgRango.Margin = New System.Windows.Forms.Padding(10)
        Me.dgRango.Name = "dgRango"
        Me.dgRango.RowHeadersVisible = False
        Me.dgRango.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgRango.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgRango.RowTemplate.Height = 18
        Me.dgRango.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgRango.ShowCellToolTips = False
        Me.dgRango.ShowEditingIcon = False
        Me.dgRango.Size = New System.Drawing.Size(334, 66)
        Me.dgRango.TabIndex = 0
        Me.dgRango.Tag = "0"
        '
        'buscador
        '
        Me.buscador.BackColor = System.Drawing.Color.White
        Me.buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.buscador.Location = New System.Drawing.Point(0, 60)
        Me.buscador.Name = "buscador"
        Me.buscador.Size = New System.Drawing.Size(342, 35)
        Me.buscador.TabIndex = 22
        Me.buscador.TabStop = False
        '
        'accComandos
        '
        Me.accComandos.BackColor = System.Drawing.Color.White
        Me.accComandos.Dock = System.Windows.Forms.DockStyle.Top
        Me.accComandos.Location = New System.Drawing.Point(0, 25)
        Me.accComandos.MaximumSize = New System.Drawing.Size(0, 35)
        Me.accComandos.MinimumSize = New System.Drawing.Size(0, 35)
        Me.accComandos.Name = "accBoton"
        Me.accComandos.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.accComandos.Size = New System.Drawing.Size(342, 35)
        Me.accComandos.TabIndex = 1
        Me.accComandos.TabStop = False
        '
        'Visor
        '
        Me.Visor.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Visor.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Visor.Location = New System.Drawing.Point(0, 0)
        Me.Visor.Name = "Visor"
        Me.Visor.ShowItemToolTips = False
        Me.Visor.Size = New System.Drawing.Size(342, 25)
        Me.Visor.TabIndex = 20
        '
        'pnlValores
        '
        Me.pnlValores.Controls.Add(Me.config_fecha)
        Me.pnlValores.Location = New System.Drawing.Point(823, 314)
        Me.pnlValores.Name = "pnlValores"
        Me.pnlValores.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlValores.Size = New System.Drawing.Size(245, 243)
        Me.pnlValores.TabIndex = 29
        '
        'config_fecha
        '
        Me.config_fecha.AutoSize = True
        Me.config_fecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.config_fecha.FechaIni = New Date(2017, 4, 26, 10, 42, 53, 373)
        Me.config_fecha.Location = New System.Drawing.Point(3, 3)
        Me.config_fecha.Name = "config_fecha"
        Me.config_fecha.Size = New System.Drawing.Size(239, 237)
        Me.config_fecha.TabIndex = 0
        Me.config_fecha.TipoFecha = CType(0, Byte)
        '
        'chkEjecutar
        '
        Me.chkEjecutar.AutoSize = True
        Me.chkEjecutar.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEjecutar.Location = New System.Drawing.Point(0, 50)
        Me.chkEjecutar.Name = "chkEjecutar"
        Me.chkEjecutar.Size = New System.Drawing.Size(242, 17)
        Me.chkEjecutar.TabIndex = 2
        Me.chkEjecutar.Tag = "chkEjecutar"
        Me.chkEjecutar.Text = "Ejecutar"
        Me.chkEjecutar.UseVisualStyleBackColor = True
        '
        'frm_rInventarioResumen
        '
        Me.ClientSize = New System.Drawing.Size(873, 428)
        Me.Controls.Add(Me.pnlValores)
        Me.Controls.Add(Me.pnlAplicar)
        Me.Controls.Add(Me.pnlFiltro)
        Me.Controls.Add(Me.ptlConfiguracionBuscar)
        Me.Name = "frm_rInventarioResumen"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.ptlConfiguracionBuscar, 0)
        Me.Controls.SetChildIndex(Me.pnlFiltro, 0)
        Me.Controls.SetChildIndex(Me.pnlAplicar, 0)
        Me.Controls.SetChildIndex(Me.pnlValores, 0)
        Me.pnlAplicar.ResumeLayout(False)
        Me.pnlSeleccion.ResumeLayout(False)
        Me.pnlSeleccion.PerformLayout()
        Me.pnlTipoOrden.ResumeLayout(False)
        Me.pnlTipoOrden.PerformLayout()
        Me.pnlCamposFiltro.ResumeLayout(False)
        Me.pnlCamposFiltro.PerformLayout()
        Me.pnlFiltro.ResumeLayout(False)
        Me.ptlConfiguracionBuscar.ResumeLayout(False)
        Me.ptlConfiguracionBuscar.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgRango, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlValores.ResumeLayout(False)
        Me.pnlValores.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlAplicar As System.Windows.Forms.Panel
    Friend WithEvents pnlSeleccion As System.Windows.Forms.Panel
    Friend WithEvents pnlTipoOrden As System.Windows.Forms.Panel
    Friend WithEvents rbCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents rbPreciodiferente As System.Windows.Forms.RadioButton
    Friend WithEvents rbNombres As System.Windows.Forms.RadioButton
    Friend WithEvents lblSeleccionaAgrupado As System.Windows.Forms.Label
    Friend WithEvents pnlCamposFiltro As System.Windows.Forms.Panel
    Friend WithEvents pnlFiltro As System.Windows.Forms.Panel
    Friend WithEvents pnlCamposBuscar As System.Windows.Forms.Panel
    Friend WithEvents ptlConfiguracionBuscar As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dgRango As System.Windows.Forms.DataGridView
    Friend WithEvents buscador As DrataLor.ocxBuscar
    Friend WithEvents accComandos As DrataLor.ocxComandos
    Friend WithEvents Visor As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlValores As System.Windows.Forms.Panel
    Friend WithEvents config_fecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents chkExcelManual As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcelPluging As System.Windows.Forms.CheckBox
    Friend WithEvents lblResultados As System.Windows.Forms.Label
    Friend WithEvents chkEjecutar As System.Windows.Forms.CheckBox
End Class
