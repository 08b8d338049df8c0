<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormatoImpresion
    Inherits ClaveCFG.frmDatos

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelOuter = New System.Windows.Forms.Panel()
        Me.PanelScroll = New System.Windows.Forms.Panel()
        Me.PanelOpciones = New System.Windows.Forms.Panel()
        Me.CheckOpcion3 = New System.Windows.Forms.CheckBox()
        Me.CheckGeneral = New System.Windows.Forms.CheckBox()
        Me.CheckOpcion1 = New System.Windows.Forms.CheckBox()
        Me.PanelImagenes = New System.Windows.Forms.Panel()
        Me.LabelEtiquetaCabecera = New System.Windows.Forms.Label()
        Me.LabelEtiquetaPie = New System.Windows.Forms.Label()
        Me.ButtonExaminarCabecera = New System.Windows.Forms.Button()
        Me.ButtonQuitarCabecera = New System.Windows.Forms.Button()
        Me.ButtonQuitarPie = New System.Windows.Forms.Button()
        Me.ButtonExaminarPie = New System.Windows.Forms.Button()
        Me.LabelImagenPie = New System.Windows.Forms.Label()
        Me.LabelImagenCabecera = New System.Windows.Forms.Label()
        Me.PanelGeneral = New System.Windows.Forms.Panel()
        Me.ComboTipoFolio = New System.Windows.Forms.ComboBox()
        Me.LabelTipoFolio = New System.Windows.Forms.Label()
        Me.PanelDetalle = New System.Windows.Forms.Panel()
        Me.TextBoxAncho = New System.Windows.Forms.TextBox()
        Me.LabelAncho = New System.Windows.Forms.Label()
        Me.TextBoxAlto = New System.Windows.Forms.TextBox()
        Me.LabelUnidadAncho = New System.Windows.Forms.Label()
        Me.LabelUnidadAlto = New System.Windows.Forms.Label()
        Me.LabelAlto = New System.Windows.Forms.Label()
        Me.PanelFormato = New System.Windows.Forms.Panel()
        Me.ComboTipoObjeto = New System.Windows.Forms.ComboBox()
        Me.LabelNombre = New System.Windows.Forms.Label()
        Me.LabelTipoObjeto = New System.Windows.Forms.Label()
        Me.TextBoxNombre = New System.Windows.Forms.TextBox()
        Me.PanelPagina = New System.Windows.Forms.Panel()
        Me.OcxFormato = New DrataLor.ocxFormatoImpresion()
        Me.PanelLogos = New System.Windows.Forms.Panel()
        Me.ToolStripAcciones = New System.Windows.Forms.ToolStrip()
        Me.PanelOuter.SuspendLayout()
        Me.PanelScroll.SuspendLayout()
        Me.PanelOpciones.SuspendLayout()
        Me.PanelImagenes.SuspendLayout()
        Me.PanelGeneral.SuspendLayout()
        Me.PanelDetalle.SuspendLayout()
        Me.PanelFormato.SuspendLayout()
        Me.PanelPagina.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOuter
        '
        Me.PanelOuter.BackColor = System.Drawing.SystemColors.Control
        Me.PanelOuter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOuter.Controls.Add(Me.PanelScroll)
        Me.PanelOuter.Location = New System.Drawing.Point(225, 82)
        Me.PanelOuter.Name = StringResolver.Decode(-2072616424)
        Me.PanelOuter.Size = New System.Drawing.Size(587, 292)
        Me.PanelOuter.TabIndex = 2
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.BackColor = System.Drawing.SystemColors.Window
        Me.PanelScroll.Controls.Add(Me.PanelOpciones)
        Me.PanelScroll.Controls.Add(Me.PanelImagenes)
        Me.PanelScroll.Controls.Add(Me.PanelGeneral)
        Me.PanelScroll.Controls.Add(Me.PanelDetalle)
        Me.PanelScroll.Controls.Add(Me.PanelFormato)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "pnlDetalle"
        Me.PanelScroll.Size = New System.Drawing.Size(585, 290)
        Me.PanelScroll.TabIndex = 0
        '
        'PanelOpciones
        '
        Me.PanelOpciones.AutoSize = True
        Me.PanelOpciones.Controls.Add(Me.CheckOpcion3)
        Me.PanelOpciones.Controls.Add(Me.CheckGeneral)
        Me.PanelOpciones.Controls.Add(Me.CheckOpcion1)
        Me.PanelOpciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpciones.Location = New System.Drawing.Point(0, 199)
        Me.PanelOpciones.Name = "pnlContornoDetalle"
        Me.PanelOpciones.Size = New System.Drawing.Size(585, 72)
        Me.PanelOpciones.TabIndex = 4
        Me.PanelOpciones.Tag = ""
        Me.PanelOpciones.Visible = False
        '
        'CheckOpcion3
        '
        Me.CheckOpcion3.AutoSize = True
        Me.CheckOpcion3.Location = New System.Drawing.Point(169, 29)
        Me.CheckOpcion3.Name = "chkSoloDefinitivo"
        Me.CheckOpcion3.Size = New System.Drawing.Size(192, 17)
        Me.CheckOpcion3.TabIndex = 1
        Me.CheckOpcion3.Tag = "imprimir_definitivo"
        Me.CheckOpcion3.Text = "Este formato de impresión es DEFINITIVO"
        Me.CheckOpcion3.UseVisualStyleBackColor = True
        '
        'CheckGeneral
        '
        Me.CheckGeneral.AutoSize = True
        Me.CheckGeneral.Location = New System.Drawing.Point(169, 6)
        Me.CheckGeneral.Name = "chkReImprimible"
        Me.CheckGeneral.Size = New System.Drawing.Size(310, 17)
        Me.CheckGeneral.TabIndex = 0
        Me.CheckGeneral.Tag = "chk_reimprimble"
        Me.CheckGeneral.Text = "Este formato de impresión puede mandarse a imprimir mas de una vez"
        Me.CheckGeneral.UseVisualStyleBackColor = True
        '
        'CheckOpcion1
        '
        Me.CheckOpcion1.AutoSize = True
        Me.CheckOpcion1.Location = New System.Drawing.Point(169, 52)
        Me.CheckOpcion1.Name = "chkByPass"
        Me.CheckOpcion1.Size = New System.Drawing.Size(216, 17)
        Me.CheckOpcion1.TabIndex = 2
        Me.CheckOpcion1.Tag = "By pass por Logos repetidos"
        Me.CheckOpcion1.Text = "Por usar On The Fly no verificarlo "
        Me.CheckOpcion1.UseVisualStyleBackColor = True
        Me.CheckOpcion1.Visible = False
        '
        'PanelImagenes
        '
        Me.PanelImagenes.AutoSize = True
        Me.PanelImagenes.Controls.Add(Me.LabelEtiquetaCabecera)
        Me.PanelImagenes.Controls.Add(Me.LabelEtiquetaPie)
        Me.PanelImagenes.Controls.Add(Me.ButtonExaminarCabecera)
        Me.PanelImagenes.Controls.Add(Me.ButtonQuitarCabecera)
        Me.PanelImagenes.Controls.Add(Me.ButtonQuitarPie)
        Me.PanelImagenes.Controls.Add(Me.ButtonExaminarPie)
        Me.PanelImagenes.Controls.Add(Me.LabelImagenPie)
        Me.PanelImagenes.Controls.Add(Me.LabelImagenCabecera)
        Me.PanelImagenes.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelImagenes.Location = New System.Drawing.Point(0, 138)
        Me.PanelImagenes.Name = "Panel1"
        Me.PanelImagenes.Size = New System.Drawing.Size(585, 61)
        Me.PanelImagenes.TabIndex = 3
        Me.PanelImagenes.Visible = False
        '
        'LabelEtiquetaCabecera
        '
        Me.LabelEtiquetaCabecera.AutoSize = True
        Me.LabelEtiquetaCabecera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEtiquetaCabecera.Location = New System.Drawing.Point(169, 40)
        Me.LabelEtiquetaCabecera.Name = "Label14"
        Me.LabelEtiquetaCabecera.Size = New System.Drawing.Size(108, 13)
        Me.LabelEtiquetaCabecera.TabIndex = 2
        Me.LabelEtiquetaCabecera.Text = "Cargar logo al pie"
        '
        'LabelEtiquetaPie
        '
        Me.LabelEtiquetaPie.AutoSize = True
        Me.LabelEtiquetaPie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEtiquetaPie.Location = New System.Drawing.Point(169, 11)
        Me.LabelEtiquetaPie.Name = "Label15"
        Me.LabelEtiquetaPie.Size = New System.Drawing.Size(108, 13)
        Me.LabelEtiquetaPie.TabIndex = 2
        Me.LabelEtiquetaPie.Text = "Cargar logo al pie"
        '
        'ButtonExaminarCabecera
        '
        Me.ButtonExaminarCabecera.Location = New System.Drawing.Point(283, 35)
        Me.ButtonExaminarCabecera.Name = "btnCargarEncabezado"
        Me.ButtonExaminarCabecera.Size = New System.Drawing.Size(104, 23)
        Me.ButtonExaminarCabecera.TabIndex = 1
        Me.ButtonExaminarCabecera.Text = "Cargar logo"
        Me.ButtonExaminarCabecera.UseVisualStyleBackColor = True
        '
        'ButtonQuitarCabecera
        '
        Me.ButtonQuitarCabecera.Location = New System.Drawing.Point(393, 35)
        Me.ButtonQuitarCabecera.Name = "btnBorrarEncabezado"
        Me.ButtonQuitarCabecera.Size = New System.Drawing.Size(80, 23)
        Me.ButtonQuitarCabecera.TabIndex = 3
        Me.ButtonQuitarCabecera.Text = "Quitar"
        Me.ButtonQuitarCabecera.UseVisualStyleBackColor = True
        '
        'ButtonQuitarPie
        '
        Me.ButtonQuitarPie.Location = New System.Drawing.Point(393, 6)
        Me.ButtonQuitarPie.Name = "btnCargarPie"
        Me.ButtonQuitarPie.Size = New System.Drawing.Size(80, 23)
        Me.ButtonQuitarPie.TabIndex = 2
        Me.ButtonQuitarPie.Text = "Quitar"
        Me.ButtonQuitarPie.UseVisualStyleBackColor = True
        '
        'ButtonExaminarPie
        '
        Me.ButtonExaminarPie.Location = New System.Drawing.Point(283, 6)
        Me.ButtonExaminarPie.Name = "btnBorrarPie"
        Me.ButtonExaminarPie.Size = New System.Drawing.Size(104, 23)
        Me.ButtonExaminarPie.TabIndex = 0
        Me.ButtonExaminarPie.Text = "Cargar logo"
        Me.ButtonExaminarPie.UseVisualStyleBackColor = True
        '
        'LabelImagenPie
        '
        Me.LabelImagenPie.Location = New System.Drawing.Point(3, 40)
        Me.LabelImagenPie.Name = "Label11"
        Me.LabelImagenPie.Size = New System.Drawing.Size(160, 15)
        Me.LabelImagenPie.TabIndex = 0
        Me.LabelImagenPie.Tag = ""
        Me.LabelImagenPie.Text = "Encabezado:"
        Me.LabelImagenPie.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelImagenCabecera
        '
        Me.LabelImagenCabecera.Location = New System.Drawing.Point(3, 11)
        Me.LabelImagenCabecera.Name = "Label10"
        Me.LabelImagenCabecera.Size = New System.Drawing.Size(160, 15)
        Me.LabelImagenCabecera.TabIndex = 0
        Me.LabelImagenCabecera.Tag = ""
        Me.LabelImagenCabecera.Text = "Pie de página:"
        Me.LabelImagenCabecera.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelGeneral
        '
        Me.PanelGeneral.AutoSize = True
        Me.PanelGeneral.Controls.Add(Me.ComboTipoFolio)
        Me.PanelGeneral.Controls.Add(Me.LabelTipoFolio)
        Me.PanelGeneral.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelGeneral.Location = New System.Drawing.Point(0, 114)
        Me.PanelGeneral.Name = "pnlTitulos"
        Me.PanelGeneral.Size = New System.Drawing.Size(585, 24)
        Me.PanelGeneral.TabIndex = 2
        Me.PanelGeneral.Visible = False
        '
        'ComboTipoFolio
        '
        Me.ComboTipoFolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipoFolio.FormattingEnabled = True
        Me.ComboTipoFolio.Location = New System.Drawing.Point(169, 0)
        Me.ComboTipoFolio.Name = "cbxTipoFolio"
        Me.ComboTipoFolio.Size = New System.Drawing.Size(339, 21)
        Me.ComboTipoFolio.TabIndex = 0
        Me.ComboTipoFolio.Tag = "tipo_folio"
        '
        'LabelTipoFolio
        '
        Me.LabelTipoFolio.Location = New System.Drawing.Point(3, 3)
        Me.LabelTipoFolio.Name = "Label6"
        Me.LabelTipoFolio.Size = New System.Drawing.Size(160, 15)
        Me.LabelTipoFolio.TabIndex = 0
        Me.LabelTipoFolio.Tag = ""
        Me.LabelTipoFolio.Text = "Tipo de folio :"
        Me.LabelTipoFolio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelDetalle
        '
        Me.PanelDetalle.AutoSize = True
        Me.PanelDetalle.Controls.Add(Me.TextBoxAncho)
        Me.PanelDetalle.Controls.Add(Me.LabelAncho)
        Me.PanelDetalle.Controls.Add(Me.TextBoxAlto)
        Me.PanelDetalle.Controls.Add(Me.LabelUnidadAncho)
        Me.PanelDetalle.Controls.Add(Me.LabelUnidadAlto)
        Me.PanelDetalle.Controls.Add(Me.LabelAlto)
        Me.PanelDetalle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDetalle.Location = New System.Drawing.Point(0, 62)
        Me.PanelDetalle.Name = "pnlConfig"
        Me.PanelDetalle.Size = New System.Drawing.Size(585, 52)
        Me.PanelDetalle.TabIndex = 1
        Me.PanelDetalle.Visible = False
        '
        'TextBoxAncho
        '
        Me.TextBoxAncho.Location = New System.Drawing.Point(169, 6)
        Me.TextBoxAncho.Name = "txtSerieFiltro"
        Me.TextBoxAncho.Size = New System.Drawing.Size(95, 20)
        Me.TextBoxAncho.TabIndex = 0
        Me.TextBoxAncho.Tag = "opc_serie"
        '
        'LabelAncho
        '
        Me.LabelAncho.Location = New System.Drawing.Point(3, 9)
        Me.LabelAncho.Name = "Label1"
        Me.LabelAncho.Size = New System.Drawing.Size(160, 15)
        Me.LabelAncho.TabIndex = 0
        Me.LabelAncho.Text = "Serie :"
        Me.LabelAncho.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBoxAlto
        '
        Me.TextBoxAlto.Location = New System.Drawing.Point(169, 29)
        Me.TextBoxAlto.Name = "txtCorteFiltro"
        Me.TextBoxAlto.Size = New System.Drawing.Size(95, 20)
        Me.TextBoxAlto.TabIndex = 1
        Me.TextBoxAlto.Tag = "opc_corte"
        '
        'LabelUnidadAncho
        '
        Me.LabelUnidadAncho.AutoSize = True
        Me.LabelUnidadAncho.Location = New System.Drawing.Point(270, 9)
        Me.LabelUnidadAncho.Name = "Label16"
        Me.LabelUnidadAncho.Size = New System.Drawing.Size(23, 13)
        Me.LabelUnidadAncho.TabIndex = 0
        Me.LabelUnidadAncho.Text = "Del"
        Me.LabelUnidadAncho.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelUnidadAlto
        '
        Me.LabelUnidadAlto.AutoSize = True
        Me.LabelUnidadAlto.Location = New System.Drawing.Point(270, 32)
        Me.LabelUnidadAlto.Name = "Label17"
        Me.LabelUnidadAlto.Size = New System.Drawing.Size(23, 13)
        Me.LabelUnidadAlto.TabIndex = 0
        Me.LabelUnidadAlto.Text = "Del"
        Me.LabelUnidadAlto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelAlto
        '
        Me.LabelAlto.Location = New System.Drawing.Point(3, 32)
        Me.LabelAlto.Name = "Label18"
        Me.LabelAlto.Size = New System.Drawing.Size(160, 15)
        Me.LabelAlto.TabIndex = 0
        Me.LabelAlto.Text = "Corte :"
        Me.LabelAlto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelFormato
        '
        Me.PanelFormato.AutoSize = True
        Me.PanelFormato.Controls.Add(Me.ComboTipoObjeto)
        Me.PanelFormato.Controls.Add(Me.LabelNombre)
        Me.PanelFormato.Controls.Add(Me.LabelTipoObjeto)
        Me.PanelFormato.Controls.Add(Me.TextBoxNombre)
        Me.PanelFormato.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFormato.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormato.Name = "pnlFormatos"
        Me.PanelFormato.Size = New System.Drawing.Size(585, 62)
        Me.PanelFormato.TabIndex = 0
        '
        'ComboTipoObjeto
        '
        Me.ComboTipoObjeto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipoObjeto.FormattingEnabled = True
        Me.ComboTipoObjeto.Location = New System.Drawing.Point(169, 38)
        Me.ComboTipoObjeto.Name = "cbxTipoObjeto"
        Me.ComboTipoObjeto.Size = New System.Drawing.Size(339, 21)
        Me.ComboTipoObjeto.TabIndex = 1
        Me.ComboTipoObjeto.Tag = "obj_al_aplicarlo"
        '
        'LabelNombre
        '
        Me.LabelNombre.Location = New System.Drawing.Point(3, 15)
        Me.LabelNombre.Name = "lblNombre"
        Me.LabelNombre.Size = New System.Drawing.Size(160, 15)
        Me.LabelNombre.TabIndex = 0
        Me.LabelNombre.Text = "Nombre :"
        Me.LabelNombre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelTipoObjeto
        '
        Me.LabelTipoObjeto.Location = New System.Drawing.Point(3, 41)
        Me.LabelTipoObjeto.Name = "Label2"
        Me.LabelTipoObjeto.Size = New System.Drawing.Size(160, 15)
        Me.LabelTipoObjeto.TabIndex = 0
        Me.LabelTipoObjeto.Tag = ""
        Me.LabelTipoObjeto.Text = "Objeto a aplicar el formato: "
        Me.LabelTipoObjeto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBoxNombre
        '
        Me.TextBoxNombre.Location = New System.Drawing.Point(169, 12)
        Me.TextBoxNombre.Name = "txtNombre"
        Me.TextBoxNombre.Size = New System.Drawing.Size(339, 20)
        Me.TextBoxNombre.TabIndex = 0
        Me.TextBoxNombre.Tag = "nombre"
        '
        'PanelPagina
        '
        Me.PanelPagina.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPagina.Controls.Add(Me.OcxFormato)
        Me.PanelPagina.Location = New System.Drawing.Point(858, 42)
        Me.PanelPagina.Name = StringResolver.Decode(-2072617860)
        Me.PanelPagina.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelPagina.Size = New System.Drawing.Size(441, 343)
        Me.PanelPagina.TabIndex = 8
        Me.PanelPagina.Visible = False
        '
        'OcxFormato
        '
        Me.OcxFormato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OcxFormato.Location = New System.Drawing.Point(10, 10)
        Me.OcxFormato.Name = "ocxLogosImpresion"
        Me.OcxFormato.Size = New System.Drawing.Size(419, 321)
        Me.OcxFormato.TabIndex = 0
        '
        'PanelLogos
        '
        Me.PanelLogos.BackColor = System.Drawing.SystemColors.Window
        Me.PanelLogos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLogos.Location = New System.Drawing.Point(12, 248)
        Me.PanelLogos.Name = StringResolver.Decode(-2072617476)
        Me.PanelLogos.Size = New System.Drawing.Size(307, 109)
        Me.PanelLogos.TabIndex = 9
        Me.PanelLogos.Visible = False
        '
        'ToolStripAcciones
        '
        Me.ToolStripAcciones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripAcciones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripAcciones.Location = New System.Drawing.Point(0, 27)
        Me.ToolStripAcciones.Name = "tlsLogos"
        Me.ToolStripAcciones.ShowItemToolTips = False
        Me.ToolStripAcciones.Size = New System.Drawing.Size(927, 25)
        Me.ToolStripAcciones.TabIndex = 10
        '
        'frmFormatoImpresion
        '
        Me.ClientSize = New System.Drawing.Size(927, 577)
        Me.Controls.Add(Me.PanelOuter)
        Me.Controls.Add(Me.ToolStripAcciones)
        Me.Controls.Add(Me.PanelPagina)
        Me.Controls.Add(Me.PanelLogos)
        Me.Name = "frmFormatoImpresion"
        Me.Controls.SetChildIndex(Me.PanelLogos, 0)
        Me.Controls.SetChildIndex(Me.PanelPagina, 0)
        Me.Controls.SetChildIndex(Me.ToolStripAcciones, 0)
        Me.Controls.SetChildIndex(Me.PanelOuter, 0)
        Me.PanelOuter.ResumeLayout(False)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        Me.PanelOpciones.ResumeLayout(False)
        Me.PanelOpciones.PerformLayout()
        Me.PanelImagenes.ResumeLayout(False)
        Me.PanelImagenes.PerformLayout()
        Me.PanelGeneral.ResumeLayout(False)
        Me.PanelDetalle.ResumeLayout(False)
        Me.PanelDetalle.PerformLayout()
        Me.PanelFormato.ResumeLayout(False)
        Me.PanelFormato.PerformLayout()
        Me.PanelPagina.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOuter As System.Windows.Forms.Panel
    Friend WithEvents PanelScroll As System.Windows.Forms.Panel
    Friend WithEvents TextBoxNombre As System.Windows.Forms.TextBox
    Friend WithEvents LabelNombre As System.Windows.Forms.Label
    Friend WithEvents ComboTipoObjeto As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTipoObjeto As System.Windows.Forms.Label
    Friend WithEvents PanelPagina As System.Windows.Forms.Panel
    Friend WithEvents PanelLogos As System.Windows.Forms.Panel
    Friend WithEvents ComboTipoFolio As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTipoFolio As System.Windows.Forms.Label
    Friend WithEvents PanelGeneral As System.Windows.Forms.Panel
    Friend WithEvents ToolStripAcciones As System.Windows.Forms.ToolStrip
    Friend WithEvents OcxFormato As DrataLor.ocxFormatoImpresion
    Friend WithEvents PanelDetalle As System.Windows.Forms.Panel
    Friend WithEvents TextBoxAncho As System.Windows.Forms.TextBox
    Friend WithEvents LabelAncho As System.Windows.Forms.Label
    Friend WithEvents TextBoxAlto As System.Windows.Forms.TextBox
    Friend WithEvents LabelAlto As System.Windows.Forms.Label
    Friend WithEvents PanelFormato As System.Windows.Forms.Panel
    Friend WithEvents LabelUnidadAncho As System.Windows.Forms.Label
    Friend WithEvents LabelUnidadAlto As System.Windows.Forms.Label
    Friend WithEvents PanelImagenes As System.Windows.Forms.Panel
    Friend WithEvents LabelImagenCabecera As System.Windows.Forms.Label
    Friend WithEvents LabelImagenPie As System.Windows.Forms.Label
    Friend WithEvents LabelEtiquetaCabecera As System.Windows.Forms.Label
    Friend WithEvents LabelEtiquetaPie As System.Windows.Forms.Label
    Friend WithEvents ButtonExaminarCabecera As System.Windows.Forms.Button
    Friend WithEvents ButtonExaminarPie As System.Windows.Forms.Button
    Friend WithEvents ButtonQuitarCabecera As System.Windows.Forms.Button
    Friend WithEvents ButtonQuitarPie As System.Windows.Forms.Button
    Friend WithEvents PanelOpciones As System.Windows.Forms.Panel
    Friend WithEvents CheckGeneral As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOpcion1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOpcion3 As System.Windows.Forms.CheckBox

End Class
