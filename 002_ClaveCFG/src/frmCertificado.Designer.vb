<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCertificado
    Inherits frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms. No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlPrincipal = New System.Windows.Forms.Panel
        Me.pnlFichas = New System.Windows.Forms.Panel
        Me.pnlDatosGenerales = New System.Windows.Forms.Panel
        Me.rbdTipoConfirmacionVencido = New System.Windows.Forms.RadioButton
        Me.rbdTipoConfirmacionNuevo = New System.Windows.Forms.RadioButton
        Me.txtCtClave = New System.Windows.Forms.TextBox
        Me.lblConfirmaClave = New System.Windows.Forms.Label
        Me.lblFechaVencimientoAcuse = New System.Windows.Forms.Label
        Me.lblLlave = New System.Windows.Forms.Label
        Me.lblCertificado = New System.Windows.Forms.Label
        Me.lblCtClave = New System.Windows.Forms.Label
        Me.cmdKey = New System.Windows.Forms.Button
        Me.cmdCertificado = New System.Windows.Forms.Button
        Me.lblCtCliente_DS = New System.Windows.Forms.Label
        Me.lblCtContacto = New System.Windows.Forms.Label
        Me.lblCtEstatus = New System.Windows.Forms.Label
        Me.lblCtConfirmaCve = New System.Windows.Forms.Label
        Me.lblFechaExpira = New System.Windows.Forms.Label
        Me.smToolStrip = New System.Windows.Forms.ToolStrip
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlFichas.SuspendLayout()
        Me.pnlDatosGenerales.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrincipal.Controls.Add(Me.pnlFichas)
        Me.pnlPrincipal.Location = New System.Drawing.Point(23, 83)
        Me.pnlPrincipal.Name = StringResolver.Decode(-2072616424)
        Me.pnlPrincipal.Size = New System.Drawing.Size(587, 252)
        Me.pnlPrincipal.TabIndex = 2
        '
        'pnlFichas
        '
        Me.pnlFichas.AutoScroll = True
        Me.pnlFichas.BackColor = System.Drawing.SystemColors.Window
        Me.pnlFichas.Controls.Add(Me.pnlDatosGenerales)
        Me.pnlFichas.Controls.Add(Me.txtCtClave)
        Me.pnlFichas.Controls.Add(Me.lblConfirmaClave)
        Me.pnlFichas.Controls.Add(Me.lblFechaVencimientoAcuse)
        Me.pnlFichas.Controls.Add(Me.lblLlave)
        Me.pnlFichas.Controls.Add(Me.lblCertificado)
        Me.pnlFichas.Controls.Add(Me.lblCtClave)
        Me.pnlFichas.Controls.Add(Me.cmdKey)
        Me.pnlFichas.Controls.Add(Me.cmdCertificado)
        Me.pnlFichas.Controls.Add(Me.lblCtCliente_DS)
        Me.pnlFichas.Controls.Add(Me.lblCtContacto)
        Me.pnlFichas.Controls.Add(Me.lblCtEstatus)
        Me.pnlFichas.Controls.Add(Me.lblCtConfirmaCve)
        Me.pnlFichas.Controls.Add(Me.lblFechaExpira)
        Me.pnlFichas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFichas.Location = New System.Drawing.Point(0, 0)
        Me.pnlFichas.Name = "pnlFichas"
        Me.pnlFichas.Size = New System.Drawing.Size(585, 250)
        Me.pnlFichas.TabIndex = 0
        '
        'pnlDatosGenerales
        '
        Me.pnlDatosGenerales.Controls.Add(Me.rbdTipoConfirmacionVencido)
        Me.pnlDatosGenerales.Controls.Add(Me.rbdTipoConfirmacionNuevo)
        Me.pnlDatosGenerales.Location = New System.Drawing.Point(172, 137)
        Me.pnlDatosGenerales.Name = "pnlDatosGenerales"
        Me.pnlDatosGenerales.Size = New System.Drawing.Size(397, 49)
        Me.pnlDatosGenerales.TabIndex = 3
        '
        'rbdTipoConfirmacionVencido
        '
        Me.rbdTipoConfirmacionVencido.AutoSize = True
        Me.rbdTipoConfirmacionVencido.Location = New System.Drawing.Point(3, 29)
        Me.rbdTipoConfirmacionVencido.Name = "rbdTipoConfirmacionVencido"
        Me.rbdTipoConfirmacionVencido.Size = New System.Drawing.Size(90, 17)
        Me.rbdTipoConfirmacionVencido.TabIndex = 0
        Me.rbdTipoConfirmacionVencido.TabStop = True
        Me.rbdTipoConfirmacionVencido.Text = "Confirmación "
        Me.rbdTipoConfirmacionVencido.UseVisualStyleBackColor = True
        '
        'rbdTipoConfirmacionNuevo
        '
        Me.rbdTipoConfirmacionNuevo.AutoSize = True
        Me.rbdTipoConfirmacionNuevo.Location = New System.Drawing.Point(3, 6)
        Me.rbdTipoConfirmacionNuevo.Name = "rbdTipoConfirmacionNuevo"
        Me.rbdTipoConfirmacionNuevo.Size = New System.Drawing.Size(90, 17)
        Me.rbdTipoConfirmacionNuevo.TabIndex = 0
        Me.rbdTipoConfirmacionNuevo.TabStop = True
        Me.rbdTipoConfirmacionNuevo.Text = "Confirmación "
        Me.rbdTipoConfirmacionNuevo.UseVisualStyleBackColor = True
        '
        'txtCtClave
        '
        Me.txtCtClave.Location = New System.Drawing.Point(172, 65)
        Me.txtCtClave.Name = "txtCtClave"
        Me.txtCtClave.Size = New System.Drawing.Size(184, 20)
        Me.txtCtClave.TabIndex = 0
        Me.txtCtClave.UseSystemPasswordChar = True
        '
        'lblConfirmaClave
        '
        Me.lblConfirmaClave.AutoSize = True
        Me.lblConfirmaClave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmaClave.Location = New System.Drawing.Point(169, 119)
        Me.lblConfirmaClave.Name = "lblConfirmaClave"
        Me.lblConfirmaClave.Size = New System.Drawing.Size(38, 13)
        Me.lblConfirmaClave.TabIndex = 34
        Me.lblConfirmaClave.Text = "Label1"
        '
        'lblFechaVencimientoAcuse
        '
        Me.lblFechaVencimientoAcuse.Location = New System.Drawing.Point(30, 143)
        Me.lblFechaVencimientoAcuse.Name = "lblFechaVencimientoAcuse"
        Me.lblFechaVencimientoAcuse.Size = New System.Drawing.Size(133, 15)
        Me.lblFechaVencimientoAcuse.TabIndex = 32
        Me.lblFechaVencimientoAcuse.Text = "Vigencia de certificado:"
        Me.lblFechaVencimientoAcuse.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLlave
        '
        Me.lblLlave.Location = New System.Drawing.Point(30, 119)
        Me.lblLlave.Name = "lblLlave"
        Me.lblLlave.Size = New System.Drawing.Size(133, 15)
        Me.lblLlave.TabIndex = 32
        Me.lblLlave.Text = "Datos contenidos en el certificado:"
        Me.lblLlave.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCertificado
        '
        Me.lblCertificado.AutoSize = True
        Me.lblCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCertificado.Location = New System.Drawing.Point(169, 95)
        Me.lblCertificado.Name = "lblCertificado"
        Me.lblCertificado.Size = New System.Drawing.Size(38, 13)
        Me.lblCertificado.TabIndex = 33
        Me.lblCertificado.Text = "Label1"
        '
        'lblCtClave
        '
        Me.lblCtClave.Location = New System.Drawing.Point(30, 95)
        Me.lblCtClave.Name = "lblCtClave"
        Me.lblCtClave.Size = New System.Drawing.Size(133, 15)
        Me.lblCtClave.TabIndex = 31
        Me.lblCtClave.Text = "Certificado:"
        Me.lblCtClave.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdKey
        '
        Me.cmdKey.Location = New System.Drawing.Point(392, 35)
        Me.cmdKey.Name = "cmdKey"
        Me.cmdKey.Size = New System.Drawing.Size(115, 23)
        Me.cmdKey.TabIndex = 2
        Me.cmdKey.Text = "Verificar Certificado"
        Me.cmdKey.UseVisualStyleBackColor = True
        '
        'cmdCertificado
        '
        Me.cmdCertificado.Location = New System.Drawing.Point(392, 10)
        Me.cmdCertificado.Name = "cmdCertificado"
        Me.cmdCertificado.Size = New System.Drawing.Size(115, 23)
        Me.cmdCertificado.TabIndex = 1
        Me.cmdCertificado.Text = "Buscar Certificado"
        Me.cmdCertificado.UseVisualStyleBackColor = True
        '
        'lblCtCliente_DS
        '
        Me.lblCtCliente_DS.AutoSize = True
        Me.lblCtCliente_DS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtCliente_DS.Location = New System.Drawing.Point(169, 41)
        Me.lblCtCliente_DS.Name = "lblCtCliente_DS"
        Me.lblCtCliente_DS.Size = New System.Drawing.Size(83, 13)
        Me.lblCtCliente_DS.TabIndex = 0
        Me.lblCtCliente_DS.Text = "Label479541735"
        '
        'lblCtContacto
        '
        Me.lblCtContacto.AutoSize = True
        Me.lblCtContacto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtContacto.Location = New System.Drawing.Point(169, 15)
        Me.lblCtContacto.Name = "lblCtContacto"
        Me.lblCtContacto.Size = New System.Drawing.Size(147, 13)
        Me.lblCtContacto.TabIndex = 0
        Me.lblCtContacto.Text = "lblCtContacto_DS.Text"
        '
        'lblCtEstatus
        '
        Me.lblCtEstatus.Location = New System.Drawing.Point(3, 41)
        Me.lblCtEstatus.Name = "lblCtEstatus"
        Me.lblCtEstatus.Size = New System.Drawing.Size(160, 15)
        Me.lblCtEstatus.TabIndex = 0
        Me.lblCtEstatus.Text = "Conf. Fecha de Genaración:"
        Me.lblCtEstatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCtConfirmaCve
        '
        Me.lblCtConfirmaCve.Location = New System.Drawing.Point(3, 15)
        Me.lblCtConfirmaCve.Name = "lblCtConfirmaCve"
        Me.lblCtConfirmaCve.Size = New System.Drawing.Size(160, 15)
        Me.lblCtConfirmaCve.TabIndex = 0
        Me.lblCtConfirmaCve.Text = "Confirmador:"
        Me.lblCtConfirmaCve.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFechaExpira
        '
        Me.lblFechaExpira.Location = New System.Drawing.Point(30, 68)
        Me.lblFechaExpira.Name = "lblFechaExpira"
        Me.lblFechaExpira.Size = New System.Drawing.Size(133, 15)
        Me.lblFechaExpira.TabIndex = 30
        Me.lblFechaExpira.Text = "Clave de confirmación:"
        Me.lblFechaExpira.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'smToolStrip
        '
        Me.smToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.smToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.smToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.smToolStrip.Name = "smToolStrip"
        Me.smToolStrip.ShowItemToolTips = False
        Me.smToolStrip.Size = New System.Drawing.Size(619, 25)
        Me.smToolStrip.TabIndex = 3
        '
        'frmCertificado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(619, 369)
        Me.Controls.Add(Me.smToolStrip)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmCertificado"
        Me.Controls.SetChildIndex(Me.pnlPrincipal, 0)
        Me.Controls.SetChildIndex(Me.smToolStrip, 0)
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlFichas.ResumeLayout(False)
        Me.pnlFichas.PerformLayout()
        Me.pnlDatosGenerales.ResumeLayout(False)
        Me.pnlDatosGenerales.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents pnlFichas As System.Windows.Forms.Panel
    Friend WithEvents lblCtEstatus As System.Windows.Forms.Label
    Friend WithEvents lblCtConfirmaCve As System.Windows.Forms.Label
    Friend WithEvents txtCtClave As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirmaClave As System.Windows.Forms.Label
    Friend WithEvents lblLlave As System.Windows.Forms.Label
    Friend WithEvents lblCertificado As System.Windows.Forms.Label
    Friend WithEvents lblCtClave As System.Windows.Forms.Label
    Friend WithEvents cmdKey As System.Windows.Forms.Button
    Friend WithEvents cmdCertificado As System.Windows.Forms.Button
    Friend WithEvents lblCtCliente_DS As System.Windows.Forms.Label
    Friend WithEvents lblCtContacto As System.Windows.Forms.Label
    Friend WithEvents lblFechaExpira As System.Windows.Forms.Label
    Friend WithEvents smToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlDatosGenerales As System.Windows.Forms.Panel
    Friend WithEvents lblFechaVencimientoAcuse As System.Windows.Forms.Label
    Friend WithEvents rbdTipoConfirmacionVencido As System.Windows.Forms.RadioButton
    Friend WithEvents rbdTipoConfirmacionNuevo As System.Windows.Forms.RadioButton

End Class
