<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurationControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlsBarra = New System.Windows.Forms.ToolStrip()
        Me.pnlCuerpo = New System.Windows.Forms.Panel()
        Me.pnlBarraGeneral = New System.Windows.Forms.Panel()
        Me.lsvDominio = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblDominio = New System.Windows.Forms.Label()
        Me.pnlDominio = New System.Windows.Forms.Panel()
        Me.ocxEditor = New DrataLor.ocxHTML()
        Me.pnlImagen = New System.Windows.Forms.Panel()
        Me.chkMueutraPDF = New System.Windows.Forms.CheckBox()
        Me.chkMuestraQM = New System.Windows.Forms.CheckBox()
        Me.txtDiasVigencia = New System.Windows.Forms.TextBox()
        Me.lblDiasVigencia = New System.Windows.Forms.Label()
        Me.txtLineasSello = New System.Windows.Forms.TextBox()
        Me.lblLineasSello = New System.Windows.Forms.Label()
        Me.lblSello = New System.Windows.Forms.Label()
        Me.lblSugereDiasVigencia = New System.Windows.Forms.Label()
        Me.pnlCredenciales = New System.Windows.Forms.Panel()
        Me.txtContrasena = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtConfirmarContra = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlDatosPersonales = New System.Windows.Forms.Panel()
        Me.ocxFirma = New ObjectListControl()
        Me.pnlEncabezado = New System.Windows.Forms.Panel()
        Me.ocxEncabezado = New ButtonListPanel()
        Me.pnlGeneral = New System.Windows.Forms.Panel()
        Me.pnlCuerpo.SuspendLayout()
        Me.pnlBarraGeneral.SuspendLayout()
        Me.pnlDominio.SuspendLayout()
        Me.pnlImagen.SuspendLayout()
        Me.pnlCredenciales.SuspendLayout()
        Me.pnlDatosPersonales.SuspendLayout()
        Me.pnlEncabezado.SuspendLayout()
        Me.pnlGeneral.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlsBarra
        '
        Me.tlsBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsBarra.Location = New System.Drawing.Point(0, 0)
        Me.tlsBarra.Name = "tlsBarra"
        Me.tlsBarra.ShowItemToolTips = False
        Me.tlsBarra.Size = New System.Drawing.Size(929, 25)
        Me.tlsBarra.TabIndex = 0
        '
        'pnlCuerpo
        '
        Me.pnlCuerpo.BackColor = System.Drawing.Color.White
        Me.pnlCuerpo.Controls.Add(Me.pnlBarraGeneral)
        Me.pnlCuerpo.Controls.Add(Me.pnlDominio)
        Me.pnlCuerpo.Controls.Add(Me.pnlImagen)
        Me.pnlCuerpo.Controls.Add(Me.pnlCredenciales)
        Me.pnlCuerpo.Controls.Add(Me.pnlDatosPersonales)
        Me.pnlCuerpo.Controls.Add(Me.pnlEncabezado)
        Me.pnlCuerpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCuerpo.Location = New System.Drawing.Point(0, 25)
        Me.pnlCuerpo.Name = "pnlCuerpo"
        Me.pnlCuerpo.Size = New System.Drawing.Size(929, 477)
        Me.pnlCuerpo.TabIndex = 0
        '
        'pnlBarraGeneral
        '
        Me.pnlBarraGeneral.AutoSize = True
        Me.pnlBarraGeneral.Controls.Add(Me.lsvDominio)
        Me.pnlBarraGeneral.Controls.Add(Me.lblDominio)
        Me.pnlBarraGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBarraGeneral.Location = New System.Drawing.Point(0, 27)
        Me.pnlBarraGeneral.Name = "pnlBarraGeneral"
        Me.pnlBarraGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBarraGeneral.Size = New System.Drawing.Size(929, 450)
        Me.pnlBarraGeneral.TabIndex = 1
        '
        'lsvDominio
        '
        Me.lsvDominio.CheckBoxes = True
        Me.lsvDominio.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lsvDominio.Dock = System.Windows.Forms.DockStyle.Top
        Me.lsvDominio.FullRowSelect = True
        Me.lsvDominio.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lsvDominio.HideSelection = False
        Me.lsvDominio.Location = New System.Drawing.Point(165, 5)
        Me.lsvDominio.MultiSelect = False
        Me.lsvDominio.Name = "lsvDominio"
        Me.lsvDominio.Size = New System.Drawing.Size(759, 321)
        Me.lsvDominio.TabIndex = 0
        Me.lsvDominio.UseCompatibleStateImageBehavior = False
        Me.lsvDominio.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 400
        '
        'lblDominio
        '
        Me.lblDominio.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDominio.Location = New System.Drawing.Point(5, 5)
        Me.lblDominio.Name = "lblDominio"
        Me.lblDominio.Size = New System.Drawing.Size(160, 440)
        Me.lblDominio.TabIndex = 10
        Me.lblDominio.Text = ""
        Me.lblDominio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlDominio
        '
        Me.pnlDominio.Controls.Add(Me.ocxEditor)
        Me.pnlDominio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDominio.Location = New System.Drawing.Point(0, 27)
        Me.pnlDominio.Name = "pnlDominio"
        Me.pnlDominio.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlDominio.Size = New System.Drawing.Size(929, 450)
        Me.pnlDominio.TabIndex = 3
        '
        'ocxEditor
        '
        Me.ocxEditor.ContenidoBin(1) = Nothing
        Me.ocxEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxEditor.Location = New System.Drawing.Point(5, 5)
        Me.ocxEditor.Name = "ocxEditor"
        Me.ocxEditor.Size = New System.Drawing.Size(919, 440)
        Me.ocxEditor.TabIndex = 11
        '
        'pnlImagen
        '
        Me.pnlImagen.AutoSize = True
        Me.pnlImagen.Controls.Add(Me.chkMueutraPDF)
        Me.pnlImagen.Controls.Add(Me.chkMuestraQM)
        Me.pnlImagen.Controls.Add(Me.txtDiasVigencia)
        Me.pnlImagen.Controls.Add(Me.lblDiasVigencia)
        Me.pnlImagen.Controls.Add(Me.txtLineasSello)
        Me.pnlImagen.Controls.Add(Me.lblLineasSello)
        Me.pnlImagen.Controls.Add(Me.lblSello)
        Me.pnlImagen.Controls.Add(Me.lblSugereDiasVigencia)
        Me.pnlImagen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImagen.Location = New System.Drawing.Point(0, 27)
        Me.pnlImagen.Name = "pnlImagen"
        Me.pnlImagen.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlImagen.Size = New System.Drawing.Size(929, 450)
        Me.pnlImagen.TabIndex = 0
        '
        'chkMueutraPDF
        '
        Me.chkMueutraPDF.AutoSize = True
        Me.chkMueutraPDF.Location = New System.Drawing.Point(282, 89)
        Me.chkMueutraPDF.Name = "chkMueutraPDF"
        Me.chkMueutraPDF.Size = New System.Drawing.Size(253, 17)
        Me.chkMueutraPDF.TabIndex = 3
        Me.chkMueutraPDF.Text = "Guardar la imagen de la firma electrónica en formato PDF"
        Me.chkMueutraPDF.UseVisualStyleBackColor = True
        '
        'chkMuestraQM
        '
        Me.chkMuestraQM.AutoSize = True
        Me.chkMuestraQM.Location = New System.Drawing.Point(282, 66)
        Me.chkMuestraQM.Name = "chkMuestraQM"
        Me.chkMuestraQM.Size = New System.Drawing.Size(268, 17)
        Me.chkMuestraQM.TabIndex = 2
        Me.chkMuestraQM.Text = "Mostrar el código QM sobre la imagen del sello visible"
        Me.chkMuestraQM.UseVisualStyleBackColor = True
        '
        'txtDiasVigencia
        '
        Me.txtDiasVigencia.Location = New System.Drawing.Point(282, 14)
        Me.txtDiasVigencia.Name = "txtDiasVigencia"
        Me.txtDiasVigencia.Size = New System.Drawing.Size(58, 20)
        Me.txtDiasVigencia.TabIndex = 0
        '
        'lblDiasVigencia
        '
        Me.lblDiasVigencia.AutoSize = True
        Me.lblDiasVigencia.Location = New System.Drawing.Point(346, 17)
        Me.lblDiasVigencia.Name = "lblDiasVigencia"
        Me.lblDiasVigencia.Size = New System.Drawing.Size(43, 13)
        Me.lblDiasVigencia.TabIndex = 8
        Me.lblDiasVigencia.Text = "días[30]"
        '
        'txtLineasSello
        '
        Me.txtLineasSello.Location = New System.Drawing.Point(282, 40)
        Me.txtLineasSello.Name = "txtLineasSello"
        Me.txtLineasSello.Size = New System.Drawing.Size(58, 20)
        Me.txtLineasSello.TabIndex = 1
        '
        'lblLineasSello
        '
        Me.lblLineasSello.Location = New System.Drawing.Point(5, 17)
        Me.lblLineasSello.Name = "lblLineasSello"
        Me.lblLineasSello.Size = New System.Drawing.Size(271, 16)
        Me.lblLineasSello.TabIndex = 8
        Me.lblLineasSello.Text = "Número de líneas en el sello visible[2]"
        Me.lblLineasSello.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSello
        '
        Me.lblSello.AutoSize = True
        Me.lblSello.Location = New System.Drawing.Point(346, 43)
        Me.lblSello.Name = "lblSello"
        Me.lblSello.Size = New System.Drawing.Size(43, 13)
        Me.lblSello.TabIndex = 8
        Me.lblSello.Text = "días[30]"
        '
        'lblSugereDiasVigencia
        '
        Me.lblSugereDiasVigencia.Location = New System.Drawing.Point(5, 43)
        Me.lblSugereDiasVigencia.Name = "lblSugereDiasVigencia"
        Me.lblSugereDiasVigencia.Size = New System.Drawing.Size(271, 16)
        Me.lblSugereDiasVigencia.TabIndex = 8
        Me.lblSugereDiasVigencia.Text = "Días de vigencia de la contraseña sugerido[60]:"
        Me.lblSugereDiasVigencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlCredenciales
        '
        Me.pnlCredenciales.AutoSize = True
        Me.pnlCredenciales.Controls.Add(Me.txtContrasena)
        Me.pnlCredenciales.Controls.Add(Me.Label1)
        Me.pnlCredenciales.Controls.Add(Me.txtConfirmarContra)
        Me.pnlCredenciales.Controls.Add(Me.Label2)
        Me.pnlCredenciales.Controls.Add(Me.txtUsuario)
        Me.pnlCredenciales.Controls.Add(Me.Label3)
        Me.pnlCredenciales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCredenciales.Location = New System.Drawing.Point(0, 27)
        Me.pnlCredenciales.Name = "pnlCredenciales"
        Me.pnlCredenciales.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCredenciales.Size = New System.Drawing.Size(929, 450)
        Me.pnlCredenciales.TabIndex = 2
        '
        'txtContrasena
        '
        Me.txtContrasena.Location = New System.Drawing.Point(170, 63)
        Me.txtContrasena.MaxLength = 50
        Me.txtContrasena.Name = "txtContrasena"
        Me.txtContrasena.Size = New System.Drawing.Size(283, 20)
        Me.txtContrasena.TabIndex = 2
        Me.txtContrasena.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Contraseña"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtConfirmarContra
        '
        Me.txtConfirmarContra.Location = New System.Drawing.Point(170, 37)
        Me.txtConfirmarContra.MaxLength = 50
        Me.txtConfirmarContra.Name = "txtConfirmarContra"
        Me.txtConfirmarContra.Size = New System.Drawing.Size(283, 20)
        Me.txtConfirmarContra.TabIndex = 1
        Me.txtConfirmarContra.UseSystemPasswordChar = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Confirmar contraseña"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(170, 11)
        Me.txtUsuario.MaxLength = 50
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(283, 20)
        Me.txtUsuario.TabIndex = 0
        Me.txtUsuario.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Usuario"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlDatosPersonales
        '
        Me.pnlDatosPersonales.Controls.Add(Me.ocxFirma)
        Me.pnlDatosPersonales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDatosPersonales.Location = New System.Drawing.Point(0, 27)
        Me.pnlDatosPersonales.Name = "pnlDatosPersonales"
        Me.pnlDatosPersonales.Size = New System.Drawing.Size(929, 450)
        Me.pnlDatosPersonales.TabIndex = 111
        '
        'ocxFirma
        '
        Me.ocxFirma.BackColor = System.Drawing.Color.White
        Me.ocxFirma.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxFirma.Location = New System.Drawing.Point(0, 0)
        Me.ocxFirma.Name = "ocxFirma"
        Me.ocxFirma.Size = New System.Drawing.Size(929, 450)
        Me.ocxFirma.TabIndex = 0
        '
        'pnlEncabezado
        '
        Me.pnlEncabezado.AutoSize = True
        Me.pnlEncabezado.BackColor = System.Drawing.Color.White
        Me.pnlEncabezado.Controls.Add(Me.ocxEncabezado)
        Me.pnlEncabezado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEncabezado.Location = New System.Drawing.Point(0, 0)
        Me.pnlEncabezado.Name = "pnlEncabezado"
        Me.pnlEncabezado.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlEncabezado.Size = New System.Drawing.Size(929, 27)
        Me.pnlEncabezado.TabIndex = 110
        Me.pnlEncabezado.TabStop = True
        '
        'ocxEncabezado
        '
        Me.ocxEncabezado.AutoSize = True
        Me.ocxEncabezado.BackColor = System.Drawing.Color.White
        Me.ocxEncabezado.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxEncabezado.Location = New System.Drawing.Point(5, 5)
        Me.ocxEncabezado.Name = "ocxEncabezado"
        Me.ocxEncabezado.Size = New System.Drawing.Size(919, 17)
        Me.ocxEncabezado.TabIndex = 1
        Me.ocxEncabezado.TabStop = False
        '
        'pnlGeneral
        '
        Me.pnlGeneral.Controls.Add(Me.pnlCuerpo)
        Me.pnlGeneral.Controls.Add(Me.tlsBarra)
        Me.pnlGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGeneral.Location = New System.Drawing.Point(0, 0)
        Me.pnlGeneral.Name = "pnlGeneral"
        Me.pnlGeneral.Size = New System.Drawing.Size(929, 502)
        Me.pnlGeneral.TabIndex = 3
        '
        'ConfigurationControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlGeneral)
        Me.Name = "ConfigurationControl"
        Me.Size = New System.Drawing.Size(929, 502)
        Me.pnlCuerpo.ResumeLayout(False)
        Me.pnlCuerpo.PerformLayout()
        Me.pnlBarraGeneral.ResumeLayout(False)
        Me.pnlDominio.ResumeLayout(False)
        Me.pnlImagen.ResumeLayout(False)
        Me.pnlImagen.PerformLayout()
        Me.pnlCredenciales.ResumeLayout(False)
        Me.pnlCredenciales.PerformLayout()
        Me.pnlDatosPersonales.ResumeLayout(False)
        Me.pnlEncabezado.ResumeLayout(False)
        Me.pnlEncabezado.PerformLayout()
        Me.pnlGeneral.ResumeLayout(False)
        Me.pnlGeneral.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlsBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlCuerpo As System.Windows.Forms.Panel
    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents pnlBarraGeneral As System.Windows.Forms.Panel
    Friend WithEvents pnlImagen As System.Windows.Forms.Panel
    Friend WithEvents lblSugereDiasVigencia As System.Windows.Forms.Label
    Friend WithEvents txtLineasSello As System.Windows.Forms.TextBox
    Friend WithEvents lblDominio As System.Windows.Forms.Label
    Friend WithEvents lblSello As System.Windows.Forms.Label
    Friend WithEvents chkMuestraQM As System.Windows.Forms.CheckBox
    Friend WithEvents pnlCredenciales As System.Windows.Forms.Panel
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtContrasena As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtConfirmarContra As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lsvDominio As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtDiasVigencia As System.Windows.Forms.TextBox
    Friend WithEvents lblDiasVigencia As System.Windows.Forms.Label
    Friend WithEvents lblLineasSello As System.Windows.Forms.Label
    Friend WithEvents pnlDominio As System.Windows.Forms.Panel
    Friend WithEvents ocxEditor As DrataLor.ocxHTML
    Friend WithEvents pnlEncabezado As System.Windows.Forms.Panel
    Friend WithEvents ocxEncabezado As ButtonListPanel
    Friend WithEvents chkMueutraPDF As System.Windows.Forms.CheckBox
    Friend WithEvents pnlDatosPersonales As System.Windows.Forms.Panel
    Friend WithEvents ocxFirma As ObjectListControl

End Class
