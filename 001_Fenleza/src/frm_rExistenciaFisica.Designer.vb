<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rExistenciaFisica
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.tbcFiltros = New System.Windows.Forms.TabControl()
        Me.tbpFiltro = New System.Windows.Forms.TabPage()
        Me.dtgFiltro = New System.Windows.Forms.DataGridView()
        Me.ocxBuscar1 = New DrataLor.ocxBuscar()
        Me.ocxComandos1 = New DrataLor.ocxComandos()
        Me.tlsComandosLimpiar = New System.Windows.Forms.ToolStrip()
        Me.pnlTodos = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkPermitirPreciosContables = New System.Windows.Forms.CheckBox()
        Me.pnlContenedor = New System.Windows.Forms.Panel()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.optOrdenInventarioCosto = New System.Windows.Forms.RadioButton()
        Me.optOrdenInventarioCodigo = New System.Windows.Forms.RadioButton()
        Me.lblPresentacion = New System.Windows.Forms.Label()
        Me.pnlControles = New System.Windows.Forms.Panel()
        Me.chkConPedidosPendientes = New System.Windows.Forms.CheckBox()
        Me.chkDesglose_De_Costos = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlFiltros.SuspendLayout()
        Me.tbcFiltros.SuspendLayout()
        Me.tbpFiltro.SuspendLayout()
        CType(Me.dtgFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTodos.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlContenedor.SuspendLayout()
        Me.pnlControles.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFiltros
        '
        Me.pnlFiltros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFiltros.Controls.Add(Me.tbcFiltros)
        Me.pnlFiltros.Controls.Add(Me.ocxBuscar1)
        Me.pnlFiltros.Controls.Add(Me.ocxComandos1)
        Me.pnlFiltros.Controls.Add(Me.tlsComandosLimpiar)
        Me.pnlFiltros.Location = New System.Drawing.Point(643, 108)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Size = New System.Drawing.Size(344, 189)
        Me.pnlFiltros.TabIndex = 7
        '
        'tbcFiltros
        '
        Me.tbcFiltros.Controls.Add(Me.tbpFiltro)
        Me.tbcFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcFiltros.Location = New System.Drawing.Point(0, 95)
        Me.tbcFiltros.Name = "tbcFiltros"
        Me.tbcFiltros.SelectedIndex = 0
        Me.tbcFiltros.Size = New System.Drawing.Size(342, 92)
        Me.tbcFiltros.TabIndex = 21
        '
        'tbpFiltro
        '
        Me.tbpFiltro.Controls.Add(Me.dtgFiltro)
        Me.tbpFiltro.Location = New System.Drawing.Point(4, 22)
        Me.tbpFiltro.Name = "tbpFiltro"
        Me.tbpFiltro.Size = New System.Drawing.Size(334, 66)
        Me.tbpFiltro.TabIndex = 1
        Me.tbpFiltro.Text = "FILTRO"
        Me.tbpFiltro.UseVisualStyleBackColor = True
        '
        'dtgFiltro
        '
        Me.dtgFiltro.AllowUserToAddRows = False
        Me.dtgFiltro.AllowUserToDeleteRows = False
        Me.dtgFiltro.AllowUserToResizeRows = False
        Me.dtgFiltro.BackgroundColor = System.Drawing.Color.White
        Me.dtgFiltro.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtgFiltro.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dtgFiltro.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgFiltro.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dtgFiltro.ColumnHeadersHeight = 33
        Me.dtgFiltro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dtgFiltro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgFiltro.EnableHeadersVisualStyles = False
        Me.dtgFiltro.Location = New System.Drawing.Point(0, 0)
        Me.dtgFiltro.Margin = New System.Windows.Forms.Padding(10)
        Me.dtgFiltro.Name = "dtgFiltro"
        Me.dtgFiltro.RowHeadersVisible = False
        Me.dtgFiltro.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtgFiltro.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dtgFiltro.RowTemplate.Height = 18
        Me.dtgFiltro.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtgFiltro.ShowCellToolTips = False
        Me.dtgFiltro.ShowEditingIcon = False
        Me.dtgFiltro.Size = New System.Drawing.Size(334, 66)
        Me.dtgFiltro.TabIndex = 0
        Me.dtgFiltro.Tag = StringDecoder.GetString(-943711661)
        '
        'ocxBuscar1
        '
        Me.ocxBuscar1.BackColor = System.Drawing.Color.White
        Me.ocxBuscar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxBuscar1.Location = New System.Drawing.Point(0, 60)
        Me.ocxBuscar1.Name = "ocxBuscar1"
        Me.ocxBuscar1.Size = New System.Drawing.Size(342, 35)
        Me.ocxBuscar1.TabIndex = 22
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
        Me.ocxComandos1.Size = New System.Drawing.Size(342, 35)
        Me.ocxComandos1.TabIndex = 1
        Me.ocxComandos1.TabStop = False
        '
        'tlsComandosLimpiar
        '
        Me.tlsComandosLimpiar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsComandosLimpiar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsComandosLimpiar.Location = New System.Drawing.Point(0, 0)
        Me.tlsComandosLimpiar.Name = "tlsComandosLimpiar"
        Me.tlsComandosLimpiar.ShowItemToolTips = False
        Me.tlsComandosLimpiar.Size = New System.Drawing.Size(342, 25)
        Me.tlsComandosLimpiar.TabIndex = 20
        '
        'pnlTodos
        '
        Me.pnlTodos.Controls.Add(Me.Panel3)
        Me.pnlTodos.Location = New System.Drawing.Point(328, 99)
        Me.pnlTodos.Name = "pnlTodos"
        Me.pnlTodos.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlTodos.Size = New System.Drawing.Size(260, 300)
        Me.pnlTodos.TabIndex = 25
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.pnlContenedor)
        Me.Panel3.Controls.Add(Me.pnlControles)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.Panel3.Size = New System.Drawing.Size(254, 294)
        Me.Panel3.TabIndex = 3
        '
        'chkPermitirPreciosContables
        '
        Me.chkPermitirPreciosContables.AutoSize = True
        Me.chkPermitirPreciosContables.Location = New System.Drawing.Point(0, 64)
        Me.chkPermitirPreciosContables.Name = "chkPermitirPreciosContables"
        Me.chkPermitirPreciosContables.Size = New System.Drawing.Size(152, 17)
        Me.chkPermitirPreciosContables.TabIndex = 13
        Me.chkPermitirPreciosContables.Tag = StringDecoder.GetString(-943559491)
        Me.chkPermitirPreciosContables.Text = "Permitir precios contables"
        Me.chkPermitirPreciosContables.UseVisualStyleBackColor = True
        Me.chkPermitirPreciosContables.Visible = False
        '
        'pnlContenedor
        '
        Me.pnlContenedor.AutoSize = True
        Me.pnlContenedor.Controls.Add(Me.RadioButton5)
        Me.pnlContenedor.Controls.Add(Me.RadioButton4)
        Me.pnlContenedor.Controls.Add(Me.RadioButton3)
        Me.pnlContenedor.Controls.Add(Me.RadioButton2)
        Me.pnlContenedor.Controls.Add(Me.RadioButton1)
        Me.pnlContenedor.Controls.Add(Me.optOrdenInventarioCosto)
        Me.pnlContenedor.Controls.Add(Me.optOrdenInventarioCodigo)
        Me.pnlContenedor.Controls.Add(Me.lblPresentacion)
        Me.pnlContenedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContenedor.Location = New System.Drawing.Point(5, 99)
        Me.pnlContenedor.Name = "pnlContenedor"
        Me.pnlContenedor.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlContenedor.Size = New System.Drawing.Size(242, 145)
        Me.pnlContenedor.TabIndex = 1
        Me.pnlContenedor.Tag = StringDecoder.GetString(-943585778)
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton5.Location = New System.Drawing.Point(0, 118)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(242, 17)
        Me.RadioButton5.TabIndex = 6
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Tag = StringDecoder.GetString(-943585595)
        Me.RadioButton5.Text = "Costos no nulos"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton4.Location = New System.Drawing.Point(0, 101)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(242, 17)
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Tag = StringDecoder.GetString(-943598475)
        Me.RadioButton4.Text = "Código de inventario"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton3.Location = New System.Drawing.Point(0, 84)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(242, 17)
        Me.RadioButton3.TabIndex = 4
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Tag = StringDecoder.GetString(-943585661)
        Me.RadioButton3.Text = "Codigo de barras"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton2.Location = New System.Drawing.Point(0, 67)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(242, 17)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Tag = StringDecoder.GetString(-943624215)
        Me.RadioButton2.Text = "Linea"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton1.Location = New System.Drawing.Point(0, 50)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(242, 17)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Tag = StringDecoder.GetString(-943598433)
        Me.RadioButton1.Text = "Descripción"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'optOrdenInventarioCosto
        '
        Me.optOrdenInventarioCosto.AutoSize = True
        Me.optOrdenInventarioCosto.Dock = System.Windows.Forms.DockStyle.Top
        Me.optOrdenInventarioCosto.Location = New System.Drawing.Point(0, 33)
        Me.optOrdenInventarioCosto.Name = "optOrdenInventarioCosto"
        Me.optOrdenInventarioCosto.Size = New System.Drawing.Size(242, 17)
        Me.optOrdenInventarioCosto.TabIndex = 1
        Me.optOrdenInventarioCosto.TabStop = True
        Me.optOrdenInventarioCosto.Tag = StringDecoder.GetString(-943598407)
        Me.optOrdenInventarioCosto.Text = "Costo"
        Me.optOrdenInventarioCosto.UseVisualStyleBackColor = True
        '
        'optOrdenInventarioCodigo
        '
        Me.optOrdenInventarioCodigo.AutoSize = True
        Me.optOrdenInventarioCodigo.Dock = System.Windows.Forms.DockStyle.Top
        Me.optOrdenInventarioCodigo.Location = New System.Drawing.Point(0, 16)
        Me.optOrdenInventarioCodigo.Name = "optOrdenInventarioCodigo"
        Me.optOrdenInventarioCodigo.Size = New System.Drawing.Size(242, 17)
        Me.optOrdenInventarioCodigo.TabIndex = 0
        Me.optOrdenInventarioCodigo.TabStop = True
        Me.optOrdenInventarioCodigo.Tag = StringDecoder.GetString(-943702969)
        Me.optOrdenInventarioCodigo.Text = "Código de artículo"
        Me.optOrdenInventarioCodigo.UseVisualStyleBackColor = True
        '
        'lblPresentacion
        '
        Me.lblPresentacion.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPresentacion.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresentacion.Location = New System.Drawing.Point(0, 0)
        Me.lblPresentacion.Name = "lblPresentacion"
        Me.lblPresentacion.Size = New System.Drawing.Size(242, 16)
        Me.lblPresentacion.TabIndex = 10
        Me.lblPresentacion.Text = "Ordenado por"
        '
        'pnlControles
        '
        Me.pnlControles.AutoSize = True
        Me.pnlControles.Controls.Add(Me.chkConPedidosPendientes)
        Me.pnlControles.Controls.Add(Me.chkDesglose_De_Costos)
        Me.pnlControles.Controls.Add(Me.chkPermitirPreciosContables)
        Me.pnlControles.Controls.Add(Me.Label7)
        Me.pnlControles.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControles.Location = New System.Drawing.Point(5, 5)
        Me.pnlControles.Name = "pnlControles"
        Me.pnlControles.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlControles.Size = New System.Drawing.Size(242, 94)
        Me.pnlControles.TabIndex = 0
        Me.pnlControles.Tag = StringDecoder.GetString(-943558908)
        '
        'chkConPedidosPendientes
        '
        Me.chkConPedidosPendientes.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkConPedidosPendientes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkConPedidosPendientes.Location = New System.Drawing.Point(0, 33)
        Me.chkConPedidosPendientes.Name = "chkConPedidosPendientes"
        Me.chkConPedidosPendientes.Size = New System.Drawing.Size(242, 31)
        Me.chkConPedidosPendientes.TabIndex = 14
        Me.chkConPedidosPendientes.Tag = StringDecoder.GetString(-943558852)
        Me.chkConPedidosPendientes.Text = "Con pedidos pendientes"
        Me.chkConPedidosPendientes.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkConPedidosPendientes.UseVisualStyleBackColor = True
        '
        'chkDesglose_De_Costos
        '
        Me.chkDesglose_De_Costos.AutoSize = True
        Me.chkDesglose_De_Costos.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDesglose_De_Costos.Location = New System.Drawing.Point(0, 16)
        Me.chkDesglose_De_Costos.Name = "chkDesglose_De_Costos"
        Me.chkDesglose_De_Costos.Size = New System.Drawing.Size(242, 17)
        Me.chkDesglose_De_Costos.TabIndex = 1
        Me.chkDesglose_De_Costos.Tag = StringDecoder.GetString(-943558761)
        Me.chkDesglose_De_Costos.Text = "Desglose de costos"
        Me.chkDesglose_De_Costos.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(242, 16)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Presentación"
        '
        'frm_rExistenciaFisica
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.pnlTodos)
        Me.Controls.Add(Me.pnlFiltros)
        Me.Name = "frm_rExistenciaFisica"
        Me.Controls.SetChildIndex(Me.pnlFiltros, 0)
        Me.Controls.SetChildIndex(Me.pnlTodos, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.pnlFiltros.ResumeLayout(False)
        Me.pnlFiltros.PerformLayout()
        Me.tbcFiltros.ResumeLayout(False)
        Me.tbpFiltro.ResumeLayout(False)
        CType(Me.dtgFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTodos.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlContenedor.ResumeLayout(False)
        Me.pnlContenedor.PerformLayout()
        Me.pnlControles.ResumeLayout(False)
        Me.pnlControles.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFiltros As System.Windows.Forms.Panel
    Friend WithEvents tlsComandosLimpiar As System.Windows.Forms.ToolStrip
    Friend WithEvents ocxComandos1 As DrataLor.ocxComandos
    Friend WithEvents pnlTodos As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlControles As System.Windows.Forms.Panel
    Friend WithEvents pnlContenedor As System.Windows.Forms.Panel
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents optOrdenInventarioCosto As System.Windows.Forms.RadioButton
    Friend WithEvents optOrdenInventarioCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents lblPresentacion As System.Windows.Forms.Label
    Friend WithEvents tbcFiltros As System.Windows.Forms.TabControl
    Friend WithEvents tbpFiltro As System.Windows.Forms.TabPage
    Friend WithEvents dtgFiltro As System.Windows.Forms.DataGridView
    Friend WithEvents ocxBuscar1 As DrataLor.ocxBuscar
    Friend WithEvents chkDesglose_De_Costos As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkConPedidosPendientes As System.Windows.Forms.CheckBox
    Friend WithEvents chkPermitirPreciosContables As System.Windows.Forms.CheckBox
End Class
