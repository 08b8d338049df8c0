<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_dcPagoAplicar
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pnCambiarFecha = New System.Windows.Forms.Panel
        Me.pnCliente = New System.Windows.Forms.Panel
        Me.pnTotales = New System.Windows.Forms.Panel
        Me.dgvPagos = New System.Windows.Forms.DataGridView
        Me.pnBotonOpciones = New System.Windows.Forms.Panel
        Me.pnFundido = New System.Windows.Forms.Panel
        Me.lbMontoAplicado = New System.Windows.Forms.Label
        Me.lbMontoPagado = New System.Windows.Forms.Label
        Me.lbCliente = New System.Windows.Forms.Label
        Me.lbMontoAplicadoTitulo = New System.Windows.Forms.Label
        Me.pnSinCobrarPesos = New System.Windows.Forms.Panel
        Me.ocxMonedaCliente = New DrataLor.ocxMostrarMoneda
        Me.lbMonedaCliente = New System.Windows.Forms.Label
        Me.pnDatosProveedor = New System.Windows.Forms.Panel
        Me.btTipoCambio = New System.Windows.Forms.Button
        Me.lbTipoCambio = New System.Windows.Forms.Label
        Me.pnAbrirBusquedas = New System.Windows.Forms.Panel
        Me.btFecha = New System.Windows.Forms.Button
        Me.lbProveedor3 = New System.Windows.Forms.Label
        Me.lbProveedor2 = New System.Windows.Forms.Label
        Me.tsTitulo = New System.Windows.Forms.ToolStrip
        Me.lbTotal = New System.Windows.Forms.Label
        Me.lbTotales = New System.Windows.Forms.Label
        Me.pnCambiarFecha.SuspendLayout()
        Me.pnCliente.SuspendLayout()
        Me.pnTotales.SuspendLayout()
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBotonOpciones.SuspendLayout()
        Me.pnFundido.SuspendLayout()
        Me.pnSinCobrarPesos.SuspendLayout()
        Me.pnDatosProveedor.SuspendLayout()
        Me.pnAbrirBusquedas.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnCambiarFecha
        '
        Me.pnCambiarFecha.BackColor = System.Drawing.SystemColors.Window
        Me.pnCambiarFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnCambiarFecha.Controls.Add(Me.pnCliente)
        Me.pnCambiarFecha.Location = New System.Drawing.Point(210, 29)
        Me.pnCambiarFecha.Name = StringDecoder.GetString(-943684543)
        Me.pnCambiarFecha.Size = New System.Drawing.Size(662, 387)
        Me.pnCambiarFecha.TabIndex = 17
        Me.pnCambiarFecha.Visible = False
        '
        'pnCliente
        '
        Me.pnCliente.Controls.Add(Me.pnTotales)
        Me.pnCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCliente.Location = New System.Drawing.Point(0, 0)
        Me.pnCliente.Name = "pnCliente"
        Me.pnCliente.Size = New System.Drawing.Size(660, 385)
        Me.pnCliente.TabIndex = 0
        '
        'pnTotales
        '
        Me.pnTotales.AutoSize = True
        Me.pnTotales.Controls.Add(Me.dgvPagos)
        Me.pnTotales.Controls.Add(Me.pnBotonOpciones)
        Me.pnTotales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTotales.Location = New System.Drawing.Point(0, 0)
        Me.pnTotales.Name = "pnTotales"
        Me.pnTotales.Padding = New System.Windows.Forms.Padding(10)
        Me.pnTotales.Size = New System.Drawing.Size(660, 385)
        Me.pnTotales.TabIndex = 0
        '
        'dgvPagos
        '
        Me.dgvPagos.AllowUserToAddRows = False
        Me.dgvPagos.AllowUserToDeleteRows = False
        Me.dgvPagos.AllowUserToResizeRows = False
        Me.dgvPagos.BackgroundColor = System.Drawing.Color.White
        Me.dgvPagos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvPagos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPagos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPagos.ColumnHeadersHeight = 33
        Me.dgvPagos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvPagos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPagos.EnableHeadersVisualStyles = False
        Me.dgvPagos.Location = New System.Drawing.Point(10, 10)
        Me.dgvPagos.Margin = New System.Windows.Forms.Padding(10)
        Me.dgvPagos.MultiSelect = False
        Me.dgvPagos.Name = "dgvPagos"
        Me.dgvPagos.RowHeadersVisible = False
        Me.dgvPagos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvPagos.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPagos.RowTemplate.Height = 18
        Me.dgvPagos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPagos.ShowCellToolTips = False
        Me.dgvPagos.ShowEditingIcon = False
        Me.dgvPagos.Size = New System.Drawing.Size(640, 208)
        Me.dgvPagos.TabIndex = 0
        '
        'pnBotonOpciones
        '
        Me.pnBotonOpciones.Controls.Add(Me.pnFundido)
        Me.pnBotonOpciones.Controls.Add(Me.pnSinCobrarPesos)
        Me.pnBotonOpciones.Controls.Add(Me.pnDatosProveedor)
        Me.pnBotonOpciones.Controls.Add(Me.pnAbrirBusquedas)
        Me.pnBotonOpciones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBotonOpciones.Location = New System.Drawing.Point(10, 218)
        Me.pnBotonOpciones.Name = "pnBotonOpciones"
        Me.pnBotonOpciones.Size = New System.Drawing.Size(640, 157)
        Me.pnBotonOpciones.TabIndex = 1
        '
        'pnFundido
        '
        Me.pnFundido.Controls.Add(Me.lbTotales)
        Me.pnFundido.Controls.Add(Me.lbMontoAplicado)
        Me.pnFundido.Controls.Add(Me.lbMontoPagado)
        Me.pnFundido.Controls.Add(Me.lbTotal)
        Me.pnFundido.Controls.Add(Me.lbCliente)
        Me.pnFundido.Controls.Add(Me.lbMontoAplicadoTitulo)
        Me.pnFundido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFundido.Location = New System.Drawing.Point(0, 106)
        Me.pnFundido.Name = "pnFundido"
        Me.pnFundido.Size = New System.Drawing.Size(640, 67)
        Me.pnFundido.TabIndex = 3
        '
        'lbMontoAplicado
        '
        Me.lbMontoAplicado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMontoAplicado.Location = New System.Drawing.Point(168, 38)
        Me.lbMontoAplicado.Name = "lbMontoAplicado"
        Me.lbMontoAplicado.Size = New System.Drawing.Size(104, 13)
        Me.lbMontoAplicado.TabIndex = 19
        Me.lbMontoAplicado.Text = "Dd/Mm/Aaaa"
        Me.lbMontoAplicado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbMontoPagado
        '
        Me.lbMontoPagado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMontoPagado.Location = New System.Drawing.Point(168, 11)
        Me.lbMontoPagado.Name = "lbMontoPagado"
        Me.lbMontoPagado.Size = New System.Drawing.Size(104, 13)
        Me.lbMontoPagado.TabIndex = 19
        Me.lbMontoPagado.Text = "Dd/Mm/Aaaa"
        Me.lbMontoPagado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(5, 11)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(160, 15)
        Me.lbCliente.TabIndex = 0
        Me.lbCliente.Text = "Total a Facturar:"
        Me.lbCliente.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbMontoAplicadoTitulo
        '
        Me.lbMontoAplicadoTitulo.Location = New System.Drawing.Point(5, 38)
        Me.lbMontoAplicadoTitulo.Name = "lbMontoAplicadoTitulo"
        Me.lbMontoAplicadoTitulo.Size = New System.Drawing.Size(160, 15)
        Me.lbMontoAplicadoTitulo.TabIndex = 0
        Me.lbMontoAplicadoTitulo.Text = "Monto Pagado:"
        Me.lbMontoAplicadoTitulo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnSinCobrarPesos
        '
        Me.pnSinCobrarPesos.AutoSize = True
        Me.pnSinCobrarPesos.Controls.Add(Me.ocxMonedaCliente)
        Me.pnSinCobrarPesos.Controls.Add(Me.lbMonedaCliente)
        Me.pnSinCobrarPesos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnSinCobrarPesos.Location = New System.Drawing.Point(0, 78)
        Me.pnSinCobrarPesos.Name = "pnSinCobrarPesos"
        Me.pnSinCobrarPesos.Size = New System.Drawing.Size(640, 28)
        Me.pnSinCobrarPesos.TabIndex = 2
        Me.pnSinCobrarPesos.Visible = False
        '
        'ocxMonedaCliente
        '
        Me.ocxMonedaCliente.AutoSize = True
        Me.ocxMonedaCliente.BackColor = System.Drawing.SystemColors.Window
        Me.ocxMonedaCliente.Location = New System.Drawing.Point(171, 5)
        Me.ocxMonedaCliente.Name = "ocxMonedaCliente"
        Me.ocxMonedaCliente.Size = New System.Drawing.Size(326, 20)
        Me.ocxMonedaCliente.TabIndex = 0
        '
        'lbMonedaCliente
        '
        Me.lbMonedaCliente.Location = New System.Drawing.Point(30, 5)
        Me.lbMonedaCliente.Name = "lbMonedaCliente"
        Me.lbMonedaCliente.Size = New System.Drawing.Size(134, 16)
        Me.lbMonedaCliente.TabIndex = 20
        Me.lbMonedaCliente.Text = "Forma y Método de Pago:"
        Me.lbMonedaCliente.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnDatosProveedor
        '
        Me.pnDatosProveedor.AutoSize = True
        Me.pnDatosProveedor.Controls.Add(Me.btTipoCambio)
        Me.pnDatosProveedor.Controls.Add(Me.lbTipoCambio)
        Me.pnDatosProveedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDatosProveedor.Location = New System.Drawing.Point(0, 50)
        Me.pnDatosProveedor.Name = "pnDatosProveedor"
        Me.pnDatosProveedor.Size = New System.Drawing.Size(640, 28)
        Me.pnDatosProveedor.TabIndex = 1
        '
        'btTipoCambio
        '
        Me.btTipoCambio.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btTipoCambio.Location = New System.Drawing.Point(171, 3)
        Me.btTipoCambio.Name = "btTipoCambio"
        Me.btTipoCambio.Size = New System.Drawing.Size(77, 22)
        Me.btTipoCambio.TabIndex = 1
        Me.btTipoCambio.UseVisualStyleBackColor = False
        '
        'lbTipoCambio
        '
        Me.lbTipoCambio.Location = New System.Drawing.Point(27, 8)
        Me.lbTipoCambio.Name = "lbTipoCambio"
        Me.lbTipoCambio.Size = New System.Drawing.Size(138, 13)
        Me.lbTipoCambio.TabIndex = 1
        Me.lbTipoCambio.Text = "Estado de Cuenta:"
        Me.lbTipoCambio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnAbrirBusquedas
        '
        Me.pnAbrirBusquedas.Controls.Add(Me.btFecha)
        Me.pnAbrirBusquedas.Controls.Add(Me.lbProveedor3)
        Me.pnAbrirBusquedas.Controls.Add(Me.lbProveedor2)
        Me.pnAbrirBusquedas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnAbrirBusquedas.Location = New System.Drawing.Point(0, 0)
        Me.pnAbrirBusquedas.Name = "pnAbrirBusquedas"
        Me.pnAbrirBusquedas.Size = New System.Drawing.Size(640, 50)
        Me.pnAbrirBusquedas.TabIndex = 0
        '
        'btFecha
        '
        Me.btFecha.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btFecha.Location = New System.Drawing.Point(171, 25)
        Me.btFecha.Name = "btFecha"
        Me.btFecha.Size = New System.Drawing.Size(168, 22)
        Me.btFecha.TabIndex = 0
        Me.btFecha.UseVisualStyleBackColor = False
        '
        'lbProveedor3
        '
        Me.lbProveedor3.Location = New System.Drawing.Point(5, 30)
        Me.lbProveedor3.Name = "lbProveedor3"
        Me.lbProveedor3.Size = New System.Drawing.Size(160, 15)
        Me.lbProveedor3.TabIndex = 22
        Me.lbProveedor3.Text = "No. y Nombre del Proveedor:"
        Me.lbProveedor3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbProveedor2
        '
        Me.lbProveedor2.AutoSize = True
        Me.lbProveedor2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProveedor2.Location = New System.Drawing.Point(5, 8)
        Me.lbProveedor2.Name = "lbProveedor2"
        Me.lbProveedor2.Size = New System.Drawing.Size(103, 13)
        Me.lbProveedor2.TabIndex = 0
        Me.lbProveedor2.Text = "Datos del Proveedor"
        Me.lbProveedor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsTitulo
        '
        Me.tsTitulo.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsTitulo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTitulo.Location = New System.Drawing.Point(0, 0)
        Me.tsTitulo.Name = "tsTitulo"
        Me.tsTitulo.ShowItemToolTips = False
        Me.tsTitulo.Size = New System.Drawing.Size(994, 25)
        Me.tsTitulo.TabIndex = 23
        '
        'lbTotal
        '
        Me.lbTotal.Location = New System.Drawing.Point(327, 11)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(160, 28)
        Me.lbTotal.TabIndex = 0
        Me.lbTotal.Text = "Total a Facturar:"
        Me.lbTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTotales
        '
        Me.lbTotales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotales.Location = New System.Drawing.Point(490, 11)
        Me.lbTotales.Name = "lbTotales"
        Me.lbTotales.Size = New System.Drawing.Size(104, 13)
        Me.lbTotales.TabIndex = 19
        Me.lbTotales.Text = "Dd/Mm/Aaaa"
        Me.lbTotales.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frm_dcPagoAplicar
        '
        Me.ClientSize = New System.Drawing.Size(994, 507)
        Me.Controls.Add(Me.pnCambiarFecha)
        Me.Controls.Add(Me.tsTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_dcPagoAplicar"
        Me.Controls.SetChildIndex(Me.tsTitulo, 0)
        Me.Controls.SetChildIndex(Me.pnCambiarFecha, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.pnCambiarFecha.ResumeLayout(False)
        Me.pnCliente.ResumeLayout(False)
        Me.pnCliente.PerformLayout()
        Me.pnTotales.ResumeLayout(False)
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBotonOpciones.ResumeLayout(False)
        Me.pnBotonOpciones.PerformLayout()
        Me.pnFundido.ResumeLayout(False)
        Me.pnSinCobrarPesos.ResumeLayout(False)
        Me.pnSinCobrarPesos.PerformLayout()
        Me.pnDatosProveedor.ResumeLayout(False)
        Me.pnAbrirBusquedas.ResumeLayout(False)
        Me.pnAbrirBusquedas.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnCambiarFecha As System.Windows.Forms.Panel
    Friend WithEvents pnCliente As System.Windows.Forms.Panel
    Friend WithEvents pnTotales As System.Windows.Forms.Panel
    Friend WithEvents btFecha As System.Windows.Forms.Button
    Friend WithEvents lbProveedor3 As System.Windows.Forms.Label
    Friend WithEvents dgvPagos As System.Windows.Forms.DataGridView
    Friend WithEvents lbMontoPagado As System.Windows.Forms.Label
    Friend WithEvents lbCliente As System.Windows.Forms.Label
    Friend WithEvents lbProveedor2 As System.Windows.Forms.Label
    Friend WithEvents lbMontoAplicadoTitulo As System.Windows.Forms.Label
    Friend WithEvents tsTitulo As System.Windows.Forms.ToolStrip
    Friend WithEvents pnBotonOpciones As System.Windows.Forms.Panel
    Friend WithEvents pnAbrirBusquedas As System.Windows.Forms.Panel
    Friend WithEvents pnFundido As System.Windows.Forms.Panel
    Friend WithEvents pnDatosProveedor As System.Windows.Forms.Panel
    Friend WithEvents btTipoCambio As System.Windows.Forms.Button
    Friend WithEvents lbTipoCambio As System.Windows.Forms.Label
    Friend WithEvents lbMontoAplicado As System.Windows.Forms.Label
    Friend WithEvents pnSinCobrarPesos As System.Windows.Forms.Panel
    Friend WithEvents ocxMonedaCliente As DrataLor.ocxMostrarMoneda
    Friend WithEvents lbMonedaCliente As System.Windows.Forms.Label
    Friend WithEvents lbTotales As System.Windows.Forms.Label
    Friend WithEvents lbTotal As System.Windows.Forms.Label

End Class
