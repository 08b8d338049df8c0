<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBorrarBase
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstFuentes = New System.Windows.Forms.ListBox()
        Me.chkEliminarFichas = New System.Windows.Forms.CheckBox()
        Me.chkEliminarCategorias = New System.Windows.Forms.CheckBox()
        Me.chkEliminarTPrecat = New System.Windows.Forms.CheckBox()
        Me.chkEliminarCampos = New System.Windows.Forms.CheckBox()
        Me.cmdDeseleccionarFuentes = New System.Windows.Forms.Button()
        Me.lblNotaFichas = New System.Windows.Forms.Label()
        Me.lblNotaCategorias = New System.Windows.Forms.Label()
        Me.lblNotaCampos = New System.Windows.Forms.Label()
        Me.lstEliminar = New System.Windows.Forms.ListBox()
        Me.lblBorradoDeLasFichas = New System.Windows.Forms.Label()
        Me.lblBorradoDeCategorias = New System.Windows.Forms.Label()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstFuentes
        '
        Me.lstFuentes.FormattingEnabled = True
        Me.lstFuentes.Location = New System.Drawing.Point(12, 12)
        Me.lstFuentes.Name = StringResolver.Decode(-2072618457)
        Me.lstFuentes.Size = New System.Drawing.Size(312, 277)
        Me.lstFuentes.TabIndex = 0
        '
        'chkEliminarFichas
        '
        Me.chkEliminarFichas.AutoSize = True
        Me.chkEliminarFichas.Location = New System.Drawing.Point(330, 58)
        Me.chkEliminarFichas.Name = StringResolver.Decode(-2072618487)
        Me.chkEliminarFichas.Size = New System.Drawing.Size(392, 17)
        Me.chkEliminarFichas.TabIndex = 3
        Me.chkEliminarFichas.Text = StringResolver.Decode(-2072618373)
        Me.chkEliminarFichas.UseVisualStyleBackColor = True
        Me.chkEliminarFichas.Visible = False
        '
        'chkEliminarCategorias
        '
        Me.chkEliminarCategorias.AutoSize = True
        Me.chkEliminarCategorias.Location = New System.Drawing.Point(330, 35)
        Me.chkEliminarCategorias.Name = StringResolver.Decode(-2072618322)
        Me.chkEliminarCategorias.Size = New System.Drawing.Size(222, 17)
        Me.chkEliminarCategorias.TabIndex = 2
        Me.chkEliminarCategorias.Text = StringResolver.Decode(-2072618352)
        Me.chkEliminarCategorias.UseVisualStyleBackColor = True
        Me.chkEliminarCategorias.Visible = False
        '
        'chkEliminarTPrecat
        '
        Me.chkEliminarTPrecat.AutoSize = True
        Me.chkEliminarTPrecat.Location = New System.Drawing.Point(330, 12)
        Me.chkEliminarTPrecat.Name = StringResolver.Decode(-2072618270)
        Me.chkEliminarTPrecat.Size = New System.Drawing.Size(315, 17)
        Me.chkEliminarTPrecat.TabIndex = 1
        Me.chkEliminarTPrecat.Text = StringResolver.Decode(-2072618284)
        Me.chkEliminarTPrecat.UseVisualStyleBackColor = True
        Me.chkEliminarTPrecat.Visible = False
        '
        'chkEliminarCampos
        '
        Me.chkEliminarCampos.AutoSize = True
        Me.chkEliminarCampos.Location = New System.Drawing.Point(330, 81)
        Me.chkEliminarCampos.Name = StringResolver.Decode(-2072619756)
        Me.chkEliminarCampos.Size = New System.Drawing.Size(191, 17)
        Me.chkEliminarCampos.TabIndex = 4
        Me.chkEliminarCampos.Text = StringResolver.Decode(-2072619770)
        Me.chkEliminarCampos.UseVisualStyleBackColor = True
        Me.chkEliminarCampos.Visible = False
        '
        'cmdDeseleccionarFuentes
        '
        Me.cmdDeseleccionarFuentes.Location = New System.Drawing.Point(330, 12)
        Me.cmdDeseleccionarFuentes.Name = StringResolver.Decode(-2072619696)
        Me.cmdDeseleccionarFuentes.Size = New System.Drawing.Size(194, 23)
        Me.cmdDeseleccionarFuentes.TabIndex = 5
        Me.cmdDeseleccionarFuentes.Text = StringResolver.Decode(-2072619710)
        Me.cmdDeseleccionarFuentes.UseVisualStyleBackColor = True
        '
        'lblNotaFichas
        '
        Me.lblNotaFichas.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotaFichas.Location = New System.Drawing.Point(330, 130)
        Me.lblNotaFichas.Name = StringResolver.Decode(-2072613220)
        Me.lblNotaFichas.Size = New System.Drawing.Size(485, 42)
        Me.lblNotaFichas.TabIndex = 3
        Me.lblNotaFichas.Text = StringResolver.Decode(-2072619607)
        '
        'lblNotaCategorias
        '
        Me.lblNotaCategorias.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotaCategorias.Location = New System.Drawing.Point(330, 172)
        Me.lblNotaCategorias.Name = StringResolver.Decode(-2072619546)
        Me.lblNotaCategorias.Size = New System.Drawing.Size(485, 35)
        Me.lblNotaCategorias.TabIndex = 3
        Me.lblNotaCategorias.Text = StringResolver.Decode(-2072619563)
        '
        'lblNotaCampos
        '
        Me.lblNotaCampos.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotaCampos.Location = New System.Drawing.Point(330, 210)
        Me.lblNotaCampos.Name = StringResolver.Decode(-2072619922)
        Me.lblNotaCampos.Size = New System.Drawing.Size(485, 35)
        Me.lblNotaCampos.TabIndex = 3
        Me.lblNotaCampos.Text = StringResolver.Decode(-2072619939)
        '
        'lstEliminar
        '
        Me.lstEliminar.FormattingEnabled = True
        Me.lstEliminar.Location = New System.Drawing.Point(12, 327)
        Me.lstEliminar.Name = StringResolver.Decode(-2072619810)
        Me.lstEliminar.Size = New System.Drawing.Size(696, 134)
        Me.lstEliminar.TabIndex = 6
        '
        'lblBorradoDeLasFichas
        '
        Me.lblBorradoDeLasFichas.AutoSize = True
        Me.lblBorradoDeLasFichas.Location = New System.Drawing.Point(12, 311)
        Me.lblBorradoDeLasFichas.Name = StringResolver.Decode(-2072619837)
        Me.lblBorradoDeLasFichas.Size = New System.Drawing.Size(79, 13)
        Me.lblBorradoDeLasFichas.TabIndex = 4
        Me.lblBorradoDeLasFichas.Text = StringResolver.Decode(-2072619202)
        '
        'lblBorradoDeCategorias
        '
        Me.lblBorradoDeCategorias.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBorradoDeCategorias.Location = New System.Drawing.Point(330, 254)
        Me.lblBorradoDeCategorias.Name = StringResolver.Decode(-2072619225)
        Me.lblBorradoDeCategorias.Size = New System.Drawing.Size(485, 35)
        Me.lblBorradoDeCategorias.TabIndex = 3
        Me.lblBorradoDeCategorias.Text = StringResolver.Decode(-2072619246)
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Location = New System.Drawing.Point(706, 8)
        Me.cmdAceptar.Name = StringResolver.Decode(-2072619092)
        Me.cmdAceptar.Size = New System.Drawing.Size(109, 23)
        Me.cmdAceptar.TabIndex = 5
        Me.cmdAceptar.Text = StringResolver.Decode(-2072619108)
        Me.cmdAceptar.UseVisualStyleBackColor = True
        '
        'frmBorrarBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(827, 473)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblBorradoDeLasFichas)
        Me.Controls.Add(Me.lblBorradoDeCategorias)
        Me.Controls.Add(Me.lblNotaCampos)
        Me.Controls.Add(Me.lblNotaCategorias)
        Me.Controls.Add(Me.lblNotaFichas)
        Me.Controls.Add(Me.cmdAceptar)
        Me.Controls.Add(Me.cmdDeseleccionarFuentes)
        Me.Controls.Add(Me.chkEliminarCampos)
        Me.Controls.Add(Me.chkEliminarTPrecat)
        Me.Controls.Add(Me.chkEliminarCategorias)
        Me.Controls.Add(Me.chkEliminarFichas)
        Me.Controls.Add(Me.lstEliminar)
        Me.Controls.Add(Me.lstFuentes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = StringResolver.Decode(-2072619125)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringResolver.Decode(-2072619009)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstFuentes As System.Windows.Forms.ListBox
    Friend WithEvents chkEliminarCampos As System.Windows.Forms.CheckBox
    Friend WithEvents chkEliminarCategorias As System.Windows.Forms.CheckBox
    Friend WithEvents chkEliminarTPrecat As System.Windows.Forms.CheckBox
    Friend WithEvents chkEliminarFichas As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDeseleccionarFuentes As System.Windows.Forms.Button
    Friend WithEvents lblNotaFichas As System.Windows.Forms.Label
    Friend WithEvents lblNotaCategorias As System.Windows.Forms.Label
    Friend WithEvents lblNotaCampos As System.Windows.Forms.Label
    Friend WithEvents lstEliminar As System.Windows.Forms.ListBox
    Friend WithEvents lblBorradoDeLasFichas As System.Windows.Forms.Label
    Friend WithEvents lblBorradoDeCategorias As System.Windows.Forms.Label
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
End Class
