<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_dcPago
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
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GridPagos = New System.Windows.Forms.DataGridView()
        Me.ColumnaTexto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelResumenTitulo = New System.Windows.Forms.Label()
        Me.PanelInferior = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PanelCabecera = New System.Windows.Forms.Panel()
        Me.FolioDocumento = New DrataLor.ocxFolioDocumento()
        Me.LabelFolioTitulo = New System.Windows.Forms.Label()
        Me.MonedaMostrar = New DrataLor.ocxMostrarMoneda()
        Me.DocumentoControl = New DrataLor.ocxDocumento()
        Me.LabelValorBold = New System.Windows.Forms.Label()
        Me.LabelTotal = New System.Windows.Forms.Label()
        Me.LabelEtiquetaSuperior = New System.Windows.Forms.Label()
        Me.LabelTituloPrincipal = New System.Windows.Forms.Label()
        Me.Toolbar = New System.Windows.Forms.ToolStrip()
        Me.PanelMain.SuspendLayout()
        CType(Me.GridPagos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInferior.SuspendLayout()
        Me.PanelCabecera.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.BackColor = System.Drawing.SystemColors.Window
        Me.PanelMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMain.Controls.Add(Me.GridPagos)
        Me.PanelMain.Controls.Add(Me.LabelResumenTitulo)
        Me.PanelMain.Controls.Add(Me.PanelInferior)
        Me.PanelMain.Controls.Add(Me.PanelCabecera)
        Me.PanelMain.Controls.Add(Me.LabelTituloPrincipal)
        Me.PanelMain.Location = New System.Drawing.Point(27, 68)
        Me.PanelMain.Name = StringDecoder.GetString(-943684543)
        Me.PanelMain.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelMain.Size = New System.Drawing.Size(745, 318)
        Me.PanelMain.TabIndex = 14
        Me.PanelMain.Visible = False
        '
        'GridPagos
        '
        Me.GridPagos.AllowUserToAddRows = False
        Me.GridPagos.AllowUserToDeleteRows = False
        Me.GridPagos.AllowUserToResizeRows = False
        Me.GridPagos.BackgroundColor = System.Drawing.Color.White
        Me.GridPagos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridPagos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridPagos.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.GridPagos.ColumnHeadersHeight = 33
        Me.GridPagos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridPagos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnaTexto})
        Me.GridPagos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPagos.EnableHeadersVisualStyles = False
        Me.GridPagos.Location = New System.Drawing.Point(10, 126)
        Me.GridPagos.Margin = New System.Windows.Forms.Padding(10)
        Me.GridPagos.MultiSelect = False
        Me.GridPagos.Name = StringDecoder.GetString(-943595951)
        Me.GridPagos.RowHeadersVisible = False
        Me.GridPagos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dataGridViewCellStyle3.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridPagos.RowsDefaultCellStyle = dataGridViewCellStyle3
        Me.GridPagos.RowTemplate.Height = 18
        Me.GridPagos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridPagos.ShowCellToolTips = False
        Me.GridPagos.ShowEditingIcon = False
        Me.GridPagos.Size = New System.Drawing.Size(723, 70)
        Me.GridPagos.TabIndex = 1
        '
        'ColumnaTexto
        '
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColumnaTexto.DefaultCellStyle = dataGridViewCellStyle2
        Me.ColumnaTexto.HeaderText = StringDecoder.GetString(-943666596)
        Me.ColumnaTexto.Name = StringDecoder.GetString(-943713624)
        '
        'LabelResumenTitulo
        '
        Me.LabelResumenTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelResumenTitulo.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelResumenTitulo.Location = New System.Drawing.Point(10, 105)
        Me.LabelResumenTitulo.Name = StringDecoder.GetString(-943647950)
        Me.LabelResumenTitulo.Size = New System.Drawing.Size(723, 21)
        Me.LabelResumenTitulo.TabIndex = 6
        Me.LabelResumenTitulo.Text = StringDecoder.GetString(-943595933)
        Me.LabelResumenTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelInferior
        '
        Me.PanelInferior.Controls.Add(Me.Panel5)
        Me.PanelInferior.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelInferior.Location = New System.Drawing.Point(10, 196)
        Me.PanelInferior.Name = StringDecoder.GetString(-943665169)
        Me.PanelInferior.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.PanelInferior.Size = New System.Drawing.Size(723, 110)
        Me.PanelInferior.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.AutoSize = True
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(673, 10)
        Me.Panel5.MinimumSize = New System.Drawing.Size(50, 0)
        Me.Panel5.Name = StringDecoder.GetString(-943653198)
        Me.Panel5.Size = New System.Drawing.Size(50, 100)
        Me.Panel5.TabIndex = 3
        '
        'PanelCabecera
        '
        Me.PanelCabecera.Controls.Add(Me.FolioDocumento)
        Me.PanelCabecera.Controls.Add(Me.LabelFolioTitulo)
        Me.PanelCabecera.Controls.Add(Me.MonedaMostrar)
        Me.PanelCabecera.Controls.Add(Me.DocumentoControl)
        Me.PanelCabecera.Controls.Add(Me.LabelValorBold)
        Me.PanelCabecera.Controls.Add(Me.LabelTotal)
        Me.PanelCabecera.Controls.Add(Me.LabelEtiquetaSuperior)
        Me.PanelCabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCabecera.Location = New System.Drawing.Point(10, 31)
        Me.PanelCabecera.Name = StringDecoder.GetString(-943667909)
        Me.PanelCabecera.Size = New System.Drawing.Size(723, 74)
        Me.PanelCabecera.TabIndex = 0
        '
        'FolioDocumento
        '
        Me.FolioDocumento.AutoSize = True
        Me.FolioDocumento.BackColor = System.Drawing.SystemColors.Window
        Me.FolioDocumento.Dock = System.Windows.Forms.DockStyle.Right
        Me.FolioDocumento.EstadoSurtido = DrataLor.Estructuras.dcEstadoSurtido.SurtidoNormal
        Me.FolioDocumento.Folio = CType(0, Long)
        Me.FolioDocumento.IndiceFolio = CType(0, Long)
        Me.FolioDocumento.Location = New System.Drawing.Point(564, 0)
        Me.FolioDocumento.MinimumSize = New System.Drawing.Size(0, 82)
        Me.FolioDocumento.Name = StringDecoder.GetString(-943654902)
        Me.FolioDocumento.Serie = String.Empty
        Me.FolioDocumento.Size = New System.Drawing.Size(159, 82)
        Me.FolioDocumento.TabIndex = 15
        Me.FolioDocumento.TabStop = False
        Me.FolioDocumento.Visible = False
        '
        'LabelFolioTitulo
        '
        Me.LabelFolioTitulo.Location = New System.Drawing.Point(358, 12)
        Me.LabelFolioTitulo.Name = StringDecoder.GetString(-943676248)
        Me.LabelFolioTitulo.Size = New System.Drawing.Size(81, 13)
        Me.LabelFolioTitulo.TabIndex = 17
        Me.LabelFolioTitulo.Text = StringDecoder.GetString(-943705282)
        Me.LabelFolioTitulo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MonedaMostrar
        '
        Me.MonedaMostrar.AutoSize = True
        Me.MonedaMostrar.BackColor = System.Drawing.SystemColors.Window
        Me.MonedaMostrar.Location = New System.Drawing.Point(445, 9)
        Me.MonedaMostrar.Name = StringDecoder.GetString(-943675926)
        Me.MonedaMostrar.Size = New System.Drawing.Size(326, 20)
        Me.MonedaMostrar.TabIndex = 1
        '
        'DocumentoControl
        '
        Me.DocumentoControl.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentoControl.IndiceDocumento = CType(0, Long)
        Me.DocumentoControl.Location = New System.Drawing.Point(169, 9)
        Me.DocumentoControl.Name = StringDecoder.GetString(-943595897)
        Me.DocumentoControl.Size = New System.Drawing.Size(93, 20)
        Me.DocumentoControl.TabIndex = 0
        '
        'LabelValorBold
        '
        Me.LabelValorBold.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelValorBold.Location = New System.Drawing.Point(169, 38)
        Me.LabelValorBold.Name = StringDecoder.GetString(-943595864)
        Me.LabelValorBold.Size = New System.Drawing.Size(140, 13)
        Me.LabelValorBold.TabIndex = 0
        Me.LabelValorBold.Text = StringDecoder.GetString(-943704599)
        Me.LabelValorBold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTotal
        '
        Me.LabelTotal.Location = New System.Drawing.Point(3, 38)
        Me.LabelTotal.Name = StringDecoder.GetString(-943595844)
        Me.LabelTotal.Size = New System.Drawing.Size(160, 15)
        Me.LabelTotal.TabIndex = 0
        Me.LabelTotal.Text = StringDecoder.GetString(-943595837)
        Me.LabelTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelEtiquetaSuperior
        '
        Me.LabelEtiquetaSuperior.Location = New System.Drawing.Point(3, 12)
        Me.LabelEtiquetaSuperior.Name = StringDecoder.GetString(-943670638)
        Me.LabelEtiquetaSuperior.Size = New System.Drawing.Size(160, 15)
        Me.LabelEtiquetaSuperior.TabIndex = 0
        Me.LabelEtiquetaSuperior.Text = StringDecoder.GetString(-943595797)
        Me.LabelEtiquetaSuperior.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelTituloPrincipal
        '
        Me.LabelTituloPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTituloPrincipal.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTituloPrincipal.Location = New System.Drawing.Point(10, 10)
        Me.LabelTituloPrincipal.Name = StringDecoder.GetString(-943658552)
        Me.LabelTituloPrincipal.Size = New System.Drawing.Size(723, 21)
        Me.LabelTituloPrincipal.TabIndex = 5
        Me.LabelTituloPrincipal.Text = StringDecoder.GetString(-943597311)
        Me.LabelTituloPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Toolbar
        '
        Me.Toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Location = New System.Drawing.Point(0, 13)
        Me.Toolbar.Name = StringDecoder.GetString(-943681590)
        Me.Toolbar.ShowItemToolTips = False
        Me.Toolbar.Size = New System.Drawing.Size(994, 25)
        Me.Toolbar.TabIndex = 22
        '
        'frm_dcPago
        '
        Me.ClientSize = New System.Drawing.Size(994, 666)
        Me.Controls.Add(Me.Toolbar)
        Me.Controls.Add(Me.PanelMain)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = StringDecoder.GetString(-943597275)
        Me.Text = StringDecoder.GetString(-943597275)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelMain, 0)
        Me.Controls.SetChildIndex(Me.Toolbar, 0)
        Me.PanelMain.ResumeLayout(False)
        CType(Me.GridPagos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInferior.ResumeLayout(False)
        Me.PanelInferior.PerformLayout()
        Me.PanelCabecera.ResumeLayout(False)
        Me.PanelCabecera.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PanelInferior As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PanelCabecera As System.Windows.Forms.Panel
    Friend WithEvents FolioDocumento As DrataLor.ocxFolioDocumento
    Friend WithEvents LabelFolioTitulo As System.Windows.Forms.Label
    Friend WithEvents MonedaMostrar As DrataLor.ocxMostrarMoneda
    Friend WithEvents LabelEtiquetaSuperior As System.Windows.Forms.Label
    Friend WithEvents GridPagos As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnaTexto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelResumenTitulo As System.Windows.Forms.Label
    Friend WithEvents LabelTituloPrincipal As System.Windows.Forms.Label
    Friend WithEvents DocumentoControl As DrataLor.ocxDocumento
    Friend WithEvents LabelTotal As System.Windows.Forms.Label
    Friend WithEvents LabelValorBold As System.Windows.Forms.Label
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
End Class
