<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acNota
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bttCmnVer = New System.Windows.Forms.Button()
        Me.bttPdf = New System.Windows.Forms.Button()
        Me.PanelNota = New System.Windows.Forms.Panel()
        Me.txtComentario = New System.Windows.Forms.TextBox()
        Me.lblEvento = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.PanelNota.SuspendLayout()
        Me.SuspendLayout()
        '
        'bttCmnVer
        '
        Me.bttCmnVer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.bttCmnVer.Font = New System.Drawing.Font("Consolas", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttCmnVer.Location = New System.Drawing.Point(187, 22)
        Me.bttCmnVer.Name = "bttCmnVer"
        Me.bttCmnVer.Size = New System.Drawing.Size(19, 16)
        Me.bttCmnVer.TabIndex = 2
        Me.bttCmnVer.TabStop = False
        Me.bttCmnVer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.bttCmnVer.UseVisualStyleBackColor = False
        Me.bttCmnVer.Visible = False
        '
        'bttPdf
        '
        Me.bttPdf.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.bttPdf.Font = New System.Drawing.Font("Consolas", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttPdf.Location = New System.Drawing.Point(205, 22)
        Me.bttPdf.Name = "bttPdf"
        Me.bttPdf.Size = New System.Drawing.Size(19, 16)
        Me.bttPdf.TabIndex = 2
        Me.bttPdf.TabStop = False
        Me.bttPdf.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.bttPdf.UseVisualStyleBackColor = False
        '
        'PanelNota
        '
        Me.PanelNota.BackColor = System.Drawing.Color.Transparent
        Me.PanelNota.Controls.Add(Me.txtComentario)
        Me.PanelNota.Controls.Add(Me.lblEvento)
        Me.PanelNota.Controls.Add(Me.lblFecha)
        Me.PanelNota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNota.Location = New System.Drawing.Point(0, 0)
        Me.PanelNota.Name = "PanelNota"
        Me.PanelNota.Padding = New System.Windows.Forms.Padding(23, 60, 30, 13)
        Me.PanelNota.Size = New System.Drawing.Size(257, 260)
        Me.PanelNota.TabIndex = 3
        '
        'txtComentario
        '
        Me.txtComentario.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtComentario.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtComentario.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtComentario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComentario.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComentario.Location = New System.Drawing.Point(23, 96)
        Me.txtComentario.Multiline = True
        Me.txtComentario.Name = "txtComentario"
        Me.txtComentario.ReadOnly = True
        Me.txtComentario.Size = New System.Drawing.Size(204, 151)
        Me.txtComentario.TabIndex = 3
        '
        'lblEvento
        '
        Me.lblEvento.BackColor = System.Drawing.Color.Transparent
        Me.lblEvento.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEvento.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvento.Location = New System.Drawing.Point(23, 76)
        Me.lblEvento.Name = "lblEvento"
        Me.lblEvento.Size = New System.Drawing.Size(204, 20)
        Me.lblEvento.TabIndex = 2
        Me.lblEvento.Text = "Evento"
        Me.lblEvento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFecha
        '
        Me.lblFecha.BackColor = System.Drawing.Color.Transparent
        Me.lblFecha.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFecha.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(23, 60)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(204, 16)
        Me.lblFecha.TabIndex = 1
        Me.lblFecha.Text = "Evento"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_acNota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = ImageResources.GetBitmap8()
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(257, 260)
        Me.ControlBox = False
        Me.Controls.Add(Me.bttCmnVer)
        Me.Controls.Add(Me.bttPdf)
        Me.Controls.Add(Me.PanelNota)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_acNota"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.PanelNota.ResumeLayout(False)
        Me.PanelNota.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bttPdf As System.Windows.Forms.Button
    Friend WithEvents bttCmnVer As System.Windows.Forms.Button
    Friend WithEvents PanelNota As System.Windows.Forms.Panel
    Friend WithEvents txtComentario As System.Windows.Forms.TextBox
    Friend WithEvents lblEvento As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
End Class
