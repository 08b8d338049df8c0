<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ObjectBrowserControl2
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private proCompCont As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.proCompCont = New System.ComponentModel.Container
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pnlFichas = New System.Windows.Forms.Panel
        Me.pnlCabFichas = New ButtonListPanel
        Me.pnlTipoLista = New System.Windows.Forms.Panel
        Me.dgTipoLista = New System.Windows.Forms.DataGridView
        Me.pnlTipoTabla = New System.Windows.Forms.Panel
        Me.pnlMensajeTabla = New System.Windows.Forms.Panel
        Me.lblNum = New System.Windows.Forms.Label
        Me.lblRegistros = New System.Windows.Forms.Label
        Me.pnlBusqueda = New DrataLor.ocxBuscar
        Me.pnlTabla = New System.Windows.Forms.Panel
        Me.dgTabla = New System.Windows.Forms.DataGridView
        Me.pnlLinea = New System.Windows.Forms.Panel
        Me.pnlCabPie = New System.Windows.Forms.Panel
        Me.lblCampoNumeroPie = New System.Windows.Forms.Label
        Me.lblNumeroPie = New System.Windows.Forms.Label
        Me.tlsButonera = New System.Windows.Forms.ToolStrip
        Me.ttpEspera = New System.Windows.Forms.Timer(Me.proCompCont)
        Me.pnlFichas.SuspendLayout()
        Me.pnlTipoLista.SuspendLayout()
        CType(Me.dgTipoLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMensajeTabla.SuspendLayout()
        Me.pnlTabla.SuspendLayout()
        CType(Me.dgTabla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCabPie.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFichas
        '
        Me.pnlFichas.AutoSize = True
        Me.pnlFichas.BackColor = System.Drawing.Color.White
        Me.pnlFichas.Controls.Add(Me.pnlCabFichas)
        Me.pnlFichas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFichas.Location = New System.Drawing.Point(0, 25)
        Me.pnlFichas.Name = "pnlFichas"
        Me.pnlFichas.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlFichas.Size = New System.Drawing.Size(871, 27)
        Me.pnlFichas.TabIndex = 109
        Me.pnlFichas.TabStop = True
        Me.pnlFichas.Visible = False
        '
        'pnlCabFichas
        '
        Me.pnlCabFichas.AutoSize = True
        Me.pnlCabFichas.BackColor = System.Drawing.Color.White
        Me.pnlCabFichas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabFichas.Location = New System.Drawing.Point(5, 5)
        Me.pnlCabFichas.Name = "pnlCabFichas"
        Me.pnlCabFichas.Size = New System.Drawing.Size(861, 17)
        Me.pnlCabFichas.TabIndex = 1
        Me.pnlCabFichas.TabStop = False
        '
        'pnlTipoLista
        '
        Me.pnlTipoLista.Controls.Add(Me.dgTipoLista)
        Me.pnlTipoLista.Controls.Add(Me.pnlTipoTabla)
        Me.pnlTipoLista.Controls.Add(Me.pnlMensajeTabla)
        Me.pnlTipoLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTipoLista.Location = New System.Drawing.Point(0, 92)
        Me.pnlTipoLista.Name = "pnlTipoLista"
        Me.pnlTipoLista.Size = New System.Drawing.Size(871, 379)
        Me.pnlTipoLista.TabIndex = 0
        '
        'dgTipoLista
        '
        Me.dgTipoLista.AllowUserToAddRows = False
        Me.dgTipoLista.AllowUserToDeleteRows = False
        Me.dgTipoLista.AllowUserToResizeRows = False
        Me.dgTipoLista.BackgroundColor = System.Drawing.Color.White
        Me.dgTipoLista.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTipoLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgTipoLista.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTipoLista.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgTipoLista.ColumnHeadersHeight = 33
        Me.dgTipoLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgTipoLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTipoLista.EnableHeadersVisualStyles = False
        Me.dgTipoLista.Location = New System.Drawing.Point(0, 0)
        Me.dgTipoLista.Margin = New System.Windows.Forms.Padding(10)
        Me.dgTipoLista.Name = "dgTipoLista"
        Me.dgTipoLista.RowHeadersVisible = False
        Me.dgTipoLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgTipoLista.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgTipoLista.RowTemplate.Height = 18
        Me.dgTipoLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTipoLista.ShowCellToolTips = False
        Me.dgTipoLista.ShowEditingIcon = False
        Me.dgTipoLista.Size = New System.Drawing.Size(871, 353)
        Me.dgTipoLista.TabIndex = 112
        '
        'pnlTipoTabla
        '
        Me.pnlTipoTabla.BackColor = System.Drawing.Color.Black
        Me.pnlTipoTabla.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTipoTabla.Location = New System.Drawing.Point(0, 353)
        Me.pnlTipoTabla.Name = "pnlTipoTabla"
        Me.pnlTipoTabla.Size = New System.Drawing.Size(871, 1)
        Me.pnlTipoTabla.TabIndex = 115
        '
        'pnlMensajeTabla
        '
        Me.pnlMensajeTabla.Controls.Add(Me.lblNum)
        Me.pnlMensajeTabla.Controls.Add(Me.lblRegistros)
        Me.pnlMensajeTabla.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMensajeTabla.Location = New System.Drawing.Point(0, 354)
        Me.pnlMensajeTabla.Name = "pnlMensajeTabla"
        Me.pnlMensajeTabla.Size = New System.Drawing.Size(871, 25)
        Me.pnlMensajeTabla.TabIndex = 116
        '
        'lblNum
        '
        Me.lblNum.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNum.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNum.Location = New System.Drawing.Point(122, 0)
        Me.lblNum.Name = "lblNum"
        Me.lblNum.Size = New System.Drawing.Size(90, 25)
        Me.lblNum.TabIndex = 7
        Me.lblNum.Text = "0"
        Me.lblNum.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRegistros
        '
        Me.lblRegistros.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRegistros.Location = New System.Drawing.Point(0, 0)
        Me.lblRegistros.Name = "lblRegistros"
        Me.lblRegistros.Size = New System.Drawing.Size(122, 25)
        Me.lblRegistros.TabIndex = 4
        Me.lblRegistros.Text = "Título para registros"
        Me.lblRegistros.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlBusqueda
        '
        Me.pnlBusqueda.BackColor = System.Drawing.Color.White
        Me.pnlBusqueda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBusqueda.Location = New System.Drawing.Point(0, 52)
        Me.pnlBusqueda.Name = "pnlBusqueda"
        Me.pnlBusqueda.Size = New System.Drawing.Size(871, 40)
        Me.pnlBusqueda.TabIndex = 112
        '
        'pnlTabla
        '
        Me.pnlTabla.Controls.Add(Me.dgTabla)
        Me.pnlTabla.Controls.Add(Me.pnlLinea)
        Me.pnlTabla.Controls.Add(Me.pnlCabPie)
        Me.pnlTabla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTabla.Location = New System.Drawing.Point(0, 92)
        Me.pnlTabla.Name = "pnlTabla"
        Me.pnlTabla.Size = New System.Drawing.Size(871, 379)
        Me.pnlTabla.TabIndex = 1
        '
        'dgTabla
        '
        Me.dgTabla.AllowUserToAddRows = False
        Me.dgTabla.AllowUserToDeleteRows = False
        Me.dgTabla.AllowUserToResizeRows = False
        Me.dgTabla.BackgroundColor = System.Drawing.Color.White
        Me.dgTabla.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTabla.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgTabla.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTabla.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgTabla.ColumnHeadersHeight = 33
        Me.dgTabla.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgTabla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTabla.EnableHeadersVisualStyles = False
        Me.dgTabla.Location = New System.Drawing.Point(0, 0)
        Me.dgTabla.Margin = New System.Windows.Forms.Padding(10)
        Me.dgTabla.Name = "dgTabla"
        Me.dgTabla.RowHeadersVisible = False
        Me.dgTabla.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgTabla.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgTabla.RowTemplate.Height = 18
        Me.dgTabla.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTabla.ShowCellToolTips = False
        Me.dgTabla.ShowEditingIcon = False
        Me.dgTabla.Size = New System.Drawing.Size(871, 353)
        Me.dgTabla.TabIndex = 0
        '
        'pnlLinea
        '
        Me.pnlLinea.BackColor = System.Drawing.Color.Black
        Me.pnlLinea.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlLinea.Location = New System.Drawing.Point(0, 353)
        Me.pnlLinea.Name = "pnlLinea"
        Me.pnlLinea.Size = New System.Drawing.Size(871, 1)
        Me.pnlLinea.TabIndex = 116
        '
        'pnlCabPie
        '
        Me.pnlCabPie.Controls.Add(Me.lblCampoNumeroPie)
        Me.pnlCabPie.Controls.Add(Me.lblNumeroPie)
        Me.pnlCabPie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCabPie.Location = New System.Drawing.Point(0, 354)
        Me.pnlCabPie.Name = "pnlCabPie"
        Me.pnlCabPie.Size = New System.Drawing.Size(871, 25)
        Me.pnlCabPie.TabIndex = 117
        '
        'lblCampoNumeroPie
        '
        Me.lblCampoNumeroPie.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCampoNumeroPie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCampoNumeroPie.Location = New System.Drawing.Point(122, 0)
        Me.lblCampoNumeroPie.Name = "lblCampoNumeroPie"
        Me.lblCampoNumeroPie.Size = New System.Drawing.Size(90, 25)
        Me.lblCampoNumeroPie.TabIndex = 7
        Me.lblCampoNumeroPie.Text = "0"
        Me.lblCampoNumeroPie.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumeroPie
        '
        Me.lblNumeroPie.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNumeroPie.Location = New System.Drawing.Point(0, 0)
        Me.lblNumeroPie.Name = "lblNumeroPie"
        Me.lblNumeroPie.Size = New System.Drawing.Size(122, 25)
        Me.lblNumeroPie.TabIndex = 4
        Me.lblNumeroPie.Text = "Título para registros"
        Me.lblNumeroPie.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tlsButonera
        '
        Me.tlsButonera.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsButonera.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsButonera.Location = New System.Drawing.Point(0, 0)
        Me.tlsButonera.Name = "tlsButonera"
        Me.tlsButonera.ShowItemToolTips = False
        Me.tlsButonera.Size = New System.Drawing.Size(871, 25)
        Me.tlsButonera.TabIndex = 116
        '
        'ObjectBrowserControl2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlTabla)
        Me.Controls.Add(Me.pnlTipoLista)
        Me.Controls.Add(Me.pnlBusqueda)
        Me.Controls.Add(Me.pnlFichas)
        Me.Controls.Add(Me.tlsButonera)
        Me.Name = "ObjectBrowserControl2"
        Me.Size = New System.Drawing.Size(871, 471)
        Me.pnlFichas.ResumeLayout(False)
        Me.pnlFichas.PerformLayout()
        Me.pnlTipoLista.ResumeLayout(False)
        CType(Me.dgTipoLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMensajeTabla.ResumeLayout(False)
        Me.pnlTabla.ResumeLayout(False)
        CType(Me.dgTabla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCabPie.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlFichas As System.Windows.Forms.Panel
    Friend WithEvents pnlCabFichas As ButtonListPanel
    Friend WithEvents pnlBusqueda As DrataLor.ocxBuscar
    Friend WithEvents pnlTabla As System.Windows.Forms.Panel
    Friend WithEvents dgTabla As System.Windows.Forms.DataGridView
    Friend WithEvents pnlTipoLista As System.Windows.Forms.Panel
    Friend WithEvents dgTipoLista As System.Windows.Forms.DataGridView
    Friend WithEvents tlsButonera As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlTipoTabla As System.Windows.Forms.Panel
    Friend WithEvents pnlMensajeTabla As System.Windows.Forms.Panel
    Friend WithEvents lblNum As System.Windows.Forms.Label
    Friend WithEvents lblRegistros As System.Windows.Forms.Label
    Friend WithEvents pnlLinea As System.Windows.Forms.Panel
    Friend WithEvents pnlCabPie As System.Windows.Forms.Panel
    Friend WithEvents lblCampoNumeroPie As System.Windows.Forms.Label
    Friend WithEvents lblNumeroPie As System.Windows.Forms.Label
    Friend WithEvents ttpEspera As System.Windows.Forms.Timer

End Class
