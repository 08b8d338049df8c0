<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_srContrato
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

    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents pnlPersonal As System.Windows.Forms.Panel
    Friend WithEvents ocxPersonal As DrataLor.ocxPersonal
    Friend WithEvents lblPersonal As System.Windows.Forms.Label
    Friend WithEvents ocxFolioDocumento As DrataLor.ocxFolioDocumento
    Friend WithEvents pnlVencimiento As System.Windows.Forms.Panel
    Friend WithEvents btnVencimiento As System.Windows.Forms.Button
    Friend WithEvents lblVencimiento As System.Windows.Forms.Label
    Friend WithEvents pnlDuracion As System.Windows.Forms.Panel
    Friend WithEvents txtDuracion As System.Windows.Forms.TextBox
    Friend WithEvents lblDuracion As System.Windows.Forms.Label
    Friend WithEvents pnlVigencia As System.Windows.Forms.Panel
    Friend WithEvents btnVigencia As System.Windows.Forms.Button
    Friend WithEvents lblVigencia As System.Windows.Forms.Label
    Friend WithEvents pnlGeneralDatos As System.Windows.Forms.Panel
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents pnlAprobacion As System.Windows.Forms.Panel
    Friend WithEvents btnAprobacion As System.Windows.Forms.Button
    Friend WithEvents lblAprobacion As System.Windows.Forms.Label
    Friend WithEvents pnlFichasVentana As DocumentItemsPanel
    Friend WithEvents acbBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlOpcionesIconos As System.Windows.Forms.Panel
    Friend WithEvents pnlDetalle As System.Windows.Forms.Panel
    Friend WithEvents ocxFichasDetalleVentana As DocumentLinesPanel
    Friend WithEvents chkIncluirAnexosEnCorreo As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlGeneral = New System.Windows.Forms.Panel()
        Me.pnlOpcionesIconos = New System.Windows.Forms.Panel()
        Me.pnlFichasVentana = New DocumentItemsPanel()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.pnlGeneralDatos = New System.Windows.Forms.Panel()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.pnlVencimiento = New System.Windows.Forms.Panel()
        Me.btnVencimiento = New System.Windows.Forms.Button()
        Me.lblVencimiento = New System.Windows.Forms.Label()
        Me.pnlDuracion = New System.Windows.Forms.Panel()
        Me.txtDuracion = New System.Windows.Forms.TextBox()
        Me.lblDuracion = New System.Windows.Forms.Label()
        Me.pnlVigencia = New System.Windows.Forms.Panel()
        Me.btnVigencia = New System.Windows.Forms.Button()
        Me.lblVigencia = New System.Windows.Forms.Label()
        Me.pnlPersonal = New System.Windows.Forms.Panel()
        Me.ocxPersonal = New DrataLor.ocxPersonal()
        Me.lblPersonal = New System.Windows.Forms.Label()
        Me.pnlAprobacion = New System.Windows.Forms.Panel()
        Me.btnAprobacion = New System.Windows.Forms.Button()
        Me.lblAprobacion = New System.Windows.Forms.Label()
        Me.ocxFolioDocumento = New DrataLor.ocxFolioDocumento()
        Me.acbBarra = New System.Windows.Forms.ToolStrip()
        Me.pnlDetalle = New System.Windows.Forms.Panel()
        Me.ocxFichasDetalleVentana = New DocumentLinesPanel()
        Me.chkIncluirAnexosEnCorreo = New System.Windows.Forms.CheckBox()
        Me.pnlGeneral.SuspendLayout()
        Me.pnlOpcionesIconos.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlGeneralDatos.SuspendLayout()
        Me.pnlVencimiento.SuspendLayout()
        Me.pnlDuracion.SuspendLayout()
        Me.pnlVigencia.SuspendLayout()
        Me.pnlPersonal.SuspendLayout()
        Me.pnlAprobacion.SuspendLayout()
        Me.pnlDetalle.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlGeneral
        '
        Me.pnlGeneral.BackColor = System.Drawing.SystemColors.Window
        Me.pnlGeneral.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGeneral.Controls.Add(Me.pnlOpcionesIconos)
        Me.pnlGeneral.Controls.Add(Me.pnlPrincipal)
        Me.pnlGeneral.Location = New System.Drawing.Point(61, 113)
        Me.pnlGeneral.Name = StringDecoder.GetString(-943684543)
        Me.pnlGeneral.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlGeneral.Size = New System.Drawing.Size(713, 397)
        Me.pnlGeneral.TabIndex = 7
        Me.pnlGeneral.Visible = False
        '
        'pnlOpcionesIconos
        '
        Me.pnlOpcionesIconos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOpcionesIconos.Controls.Add(Me.pnlFichasVentana)
        Me.pnlOpcionesIconos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOpcionesIconos.Location = New System.Drawing.Point(10, 323)
        Me.pnlOpcionesIconos.Name = "pnlOpcionesIconos"
        Me.pnlOpcionesIconos.Size = New System.Drawing.Size(691, 62)
        Me.pnlOpcionesIconos.TabIndex = 8
        '
        'pnlFichasVentana
        '
        Me.pnlFichasVentana.BackColor = System.Drawing.Color.White
        Me.pnlFichasVentana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFichasVentana.Location = New System.Drawing.Point(0, 0)
        Me.pnlFichasVentana.Name = "pnlFichasVentana"
        Me.pnlFichasVentana.Size = New System.Drawing.Size(689, 60)
        Me.pnlFichasVentana.TabIndex = 0
        Me.pnlFichasVentana.Visible = False
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.AutoScroll = True
        Me.pnlPrincipal.AutoSize = True
        Me.pnlPrincipal.Controls.Add(Me.pnlGeneralDatos)
        Me.pnlPrincipal.Controls.Add(Me.pnlVencimiento)
        Me.pnlPrincipal.Controls.Add(Me.pnlDuracion)
        Me.pnlPrincipal.Controls.Add(Me.pnlVigencia)
        Me.pnlPrincipal.Controls.Add(Me.pnlPersonal)
        Me.pnlPrincipal.Controls.Add(Me.pnlAprobacion)
        Me.pnlPrincipal.Controls.Add(Me.ocxFolioDocumento)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPrincipal.Location = New System.Drawing.Point(10, 10)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(691, 313)
        Me.pnlPrincipal.TabIndex = 0
        '
        'pnlGeneralDatos
        '
        Me.pnlGeneralDatos.AutoSize = True
        Me.pnlGeneralDatos.Controls.Add(Me.chkIncluirAnexosEnCorreo)
        Me.pnlGeneralDatos.Controls.Add(Me.txtObservaciones)
        Me.pnlGeneralDatos.Controls.Add(Me.lblObservaciones)
        Me.pnlGeneralDatos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGeneralDatos.Location = New System.Drawing.Point(0, 135)
        Me.pnlGeneralDatos.Name = "pnlGeneralDatos"
        Me.pnlGeneralDatos.Size = New System.Drawing.Size(532, 178)
        Me.pnlGeneralDatos.TabIndex = 5
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(175, 6)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(360, 145)
        Me.txtObservaciones.TabIndex = 0
        Me.txtObservaciones.Tag = ""
        '
        'lblObservaciones
        '
        Me.lblObservaciones.Location = New System.Drawing.Point(9, 9)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(160, 15)
        Me.lblObservaciones.TabIndex = 7
        Me.lblObservaciones.Text = "Observaciones"
        Me.lblObservaciones.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlVencimiento
        '
        Me.pnlVencimiento.AutoSize = True
        Me.pnlVencimiento.Controls.Add(Me.btnVencimiento)
        Me.pnlVencimiento.Controls.Add(Me.lblVencimiento)
        Me.pnlVencimiento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVencimiento.Location = New System.Drawing.Point(0, 107)
        Me.pnlVencimiento.Name = "pnlVencimiento"
        Me.pnlVencimiento.Size = New System.Drawing.Size(532, 28)
        Me.pnlVencimiento.TabIndex = 4
        '
        'btnVencimiento
        '
        Me.btnVencimiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnVencimiento.Location = New System.Drawing.Point(175, 3)
        Me.btnVencimiento.Name = "btnVencimiento"
        Me.btnVencimiento.Size = New System.Drawing.Size(318, 22)
        Me.btnVencimiento.TabIndex = 0
        Me.btnVencimiento.UseVisualStyleBackColor = False
        '
        'lblVencimiento
        '
        Me.lblVencimiento.Location = New System.Drawing.Point(9, 8)
        Me.lblVencimiento.Name = "lblVencimiento"
        Me.lblVencimiento.Size = New System.Drawing.Size(160, 15)
        Me.lblVencimiento.TabIndex = 7
        Me.lblVencimiento.Text = "Vigente Hasta"
        Me.lblVencimiento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlDuracion
        '
        Me.pnlDuracion.AutoSize = True
        Me.pnlDuracion.Controls.Add(Me.txtDuracion)
        Me.pnlDuracion.Controls.Add(Me.lblDuracion)
        Me.pnlDuracion.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDuracion.Location = New System.Drawing.Point(0, 81)
        Me.pnlDuracion.Name = "pnlDuracion"
        Me.pnlDuracion.Size = New System.Drawing.Size(532, 26)
        Me.pnlDuracion.TabIndex = 3
        '
        'txtDuracion
        '
        Me.txtDuracion.Location = New System.Drawing.Point(175, 3)
        Me.txtDuracion.Name = "txtDuracion"
        Me.txtDuracion.Size = New System.Drawing.Size(146, 20)
        Me.txtDuracion.TabIndex = 0
        Me.txtDuracion.Tag = ""
        '
        'lblDuracion
        '
        Me.lblDuracion.Location = New System.Drawing.Point(17, 6)
        Me.lblDuracion.Name = "lblDuracion"
        Me.lblDuracion.Size = New System.Drawing.Size(152, 13)
        Me.lblDuracion.TabIndex = 1
        Me.lblDuracion.Text = "Vigencia"
        Me.lblDuracion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlVigencia
        '
        Me.pnlVigencia.AutoSize = True
        Me.pnlVigencia.Controls.Add(Me.btnVigencia)
        Me.pnlVigencia.Controls.Add(Me.lblVigencia)
        Me.pnlVigencia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVigencia.Location = New System.Drawing.Point(0, 53)
        Me.pnlVigencia.Name = "pnlVigencia"
        Me.pnlVigencia.Size = New System.Drawing.Size(532, 28)
        Me.pnlVigencia.TabIndex = 2
        '
        'btnVigencia
        '
        Me.btnVigencia.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnVigencia.Location = New System.Drawing.Point(175, 3)
        Me.btnVigencia.Name = "btnVigencia"
        Me.btnVigencia.Size = New System.Drawing.Size(318, 22)
        Me.btnVigencia.TabIndex = 0
        Me.btnVigencia.UseVisualStyleBackColor = False
        '
        'lblVigencia
        '
        Me.lblVigencia.Location = New System.Drawing.Point(9, 8)
        Me.lblVigencia.Name = "lblVigencia"
        Me.lblVigencia.Size = New System.Drawing.Size(160, 15)
        Me.lblVigencia.TabIndex = 7
        Me.lblVigencia.Text = "Vigente Desde"
        Me.lblVigencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlPersonal
        '
        Me.pnlPersonal.AutoSize = True
        Me.pnlPersonal.Controls.Add(Me.ocxPersonal)
        Me.pnlPersonal.Controls.Add(Me.lblPersonal)
        Me.pnlPersonal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPersonal.Location = New System.Drawing.Point(0, 27)
        Me.pnlPersonal.Name = "pnlPersonal"
        Me.pnlPersonal.Size = New System.Drawing.Size(532, 26)
        Me.pnlPersonal.TabIndex = 1
        '
        'ocxPersonal
        '
        Me.ocxPersonal.BackColor = System.Drawing.Color.Transparent
        Me.ocxPersonal.IndicePersonal = CType(0, Long)
        Me.ocxPersonal.Location = New System.Drawing.Point(175, 3)
        Me.ocxPersonal.Name = "ocxPersonal"
        Me.ocxPersonal.Size = New System.Drawing.Size(93, 20)
        Me.ocxPersonal.TabIndex = 0
        '
        'lblPersonal
        '
        Me.lblPersonal.Location = New System.Drawing.Point(9, 8)
        Me.lblPersonal.Name = "lblPersonal"
        Me.lblPersonal.Size = New System.Drawing.Size(160, 15)
        Me.lblPersonal.TabIndex = 0
        Me.lblPersonal.Text = "Personal"
        Me.lblPersonal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlAprobacion
        '
        Me.pnlAprobacion.AutoSize = True
        Me.pnlAprobacion.Controls.Add(Me.btnAprobacion)
        Me.pnlAprobacion.Controls.Add(Me.lblAprobacion)
        Me.pnlAprobacion.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAprobacion.Location = New System.Drawing.Point(0, 0)
        Me.pnlAprobacion.Name = "pnlAprobacion"
        Me.pnlAprobacion.Size = New System.Drawing.Size(532, 27)
        Me.pnlAprobacion.TabIndex = 0
        '
        'btnAprobacion
        '
        Me.btnAprobacion.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnAprobacion.Location = New System.Drawing.Point(175, 2)
        Me.btnAprobacion.Name = "btnAprobacion"
        Me.btnAprobacion.Size = New System.Drawing.Size(318, 22)
        Me.btnAprobacion.TabIndex = 0
        Me.btnAprobacion.Text = "Pendiente de Aprobación"
        Me.btnAprobacion.UseVisualStyleBackColor = False
        '
        'lblAprobacion
        '
        Me.lblAprobacion.Location = New System.Drawing.Point(9, 7)
        Me.lblAprobacion.Name = "lblAprobacion"
        Me.lblAprobacion.Size = New System.Drawing.Size(160, 15)
        Me.lblAprobacion.TabIndex = 1
        Me.lblAprobacion.Text = "Aprobación"
        Me.lblAprobacion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ocxFolioDocumento
        '
        Me.ocxFolioDocumento.AutoSize = True
        Me.ocxFolioDocumento.BackColor = System.Drawing.SystemColors.Window
        Me.ocxFolioDocumento.Dock = System.Windows.Forms.DockStyle.Right
        Me.ocxFolioDocumento.EstadoSurtido = CType(0, DrataLor.Estructuras.dcEstadoSurtido)
        Me.ocxFolioDocumento.Folio = CType(0, Long)
        Me.ocxFolioDocumento.IndiceFolio = CType(0, Long)
        Me.ocxFolioDocumento.Location = New System.Drawing.Point(532, 0)
        Me.ocxFolioDocumento.MinimumSize = New System.Drawing.Size(0, 82)
        Me.ocxFolioDocumento.Name = "ocxFolioDocumento"
        Me.ocxFolioDocumento.Serie = ""
        Me.ocxFolioDocumento.Size = New System.Drawing.Size(159, 313)
        Me.ocxFolioDocumento.TabIndex = 5
        Me.ocxFolioDocumento.TabStop = False
        '
        'acbBarra
        '
        Me.acbBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.acbBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.acbBarra.Location = New System.Drawing.Point(0, 13)
        Me.acbBarra.Name = "acbBarra"
        Me.acbBarra.ShowItemToolTips = False
        Me.acbBarra.Size = New System.Drawing.Size(798, 25)
        Me.acbBarra.TabIndex = 22
        '
        'pnlDetalle
        '
        Me.pnlDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDetalle.Controls.Add(Me.ocxFichasDetalleVentana)
        Me.pnlDetalle.Location = New System.Drawing.Point(217, 48)
        Me.pnlDetalle.Name = StringDecoder.GetString(-943684803)
        Me.pnlDetalle.Size = New System.Drawing.Size(200, 100)
        Me.pnlDetalle.TabIndex = 23
        '
        'ocxFichasDetalleVentana
        '
        Me.ocxFichasDetalleVentana.BackColor = System.Drawing.Color.White
        Me.ocxFichasDetalleVentana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxFichasDetalleVentana.Location = New System.Drawing.Point(0, 0)
        Me.ocxFichasDetalleVentana.Name = "ocxFichasDetalleVentana"
        Me.ocxFichasDetalleVentana.Size = New System.Drawing.Size(198, 98)
        Me.ocxFichasDetalleVentana.TabIndex = 0
        '
        'chkIncluirAnexosEnCorreo
        '
        Me.chkIncluirAnexosEnCorreo.AutoSize = True
        Me.chkIncluirAnexosEnCorreo.Location = New System.Drawing.Point(175, 158)
        Me.chkIncluirAnexosEnCorreo.Name = "chkIncluirAnexosEnCorreo"
        Me.chkIncluirAnexosEnCorreo.Size = New System.Drawing.Size(317, 17)
        Me.chkIncluirAnexosEnCorreo.TabIndex = 8
        Me.chkIncluirAnexosEnCorreo.Tag = "351"
        Me.chkIncluirAnexosEnCorreo.Text = "Incluir Anexos en el Correo"
        Me.chkIncluirAnexosEnCorreo.UseVisualStyleBackColor = True
        '
        'frm_srContrato
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.pnlDetalle)
        Me.Controls.Add(Me.acbBarra)
        Me.Controls.Add(Me.pnlGeneral)
        Me.Name = "frm_srContrato"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnlGeneral, 0)
        Me.Controls.SetChildIndex(Me.acbBarra, 0)
        Me.Controls.SetChildIndex(Me.pnlDetalle, 0)
        Me.pnlGeneral.ResumeLayout(False)
        Me.pnlGeneral.PerformLayout()
        Me.pnlOpcionesIconos.ResumeLayout(False)
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlPrincipal.PerformLayout()
        Me.pnlGeneralDatos.ResumeLayout(False)
        Me.pnlGeneralDatos.PerformLayout()
        Me.pnlVencimiento.ResumeLayout(False)
        Me.pnlDuracion.ResumeLayout(False)
        Me.pnlDuracion.PerformLayout()
        Me.pnlVigencia.ResumeLayout(False)
        Me.pnlPersonal.ResumeLayout(False)
        Me.pnlAprobacion.ResumeLayout(False)
        Me.pnlDetalle.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
