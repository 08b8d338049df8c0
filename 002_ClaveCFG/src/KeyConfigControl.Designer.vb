<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KeyConfigControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    Friend WithEvents pnlParametros As System.Windows.Forms.Panel
    Friend WithEvents pnlZonaDerecha As System.Windows.Forms.Panel
    Friend WithEvents barHerramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents fchFichas As objFichas.Fichas
    Friend WithEvents lblTitValorPresentacion As System.Windows.Forms.Label
    Friend WithEvents cboCandidatos As System.Windows.Forms.ComboBox
    Friend WithEvents lblTitSeleccionCandidato As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlParametros = New System.Windows.Forms.Panel()
        Me.pnlZonaDerecha = New System.Windows.Forms.Panel()
        Me.lblTitValorPresentacion = New System.Windows.Forms.Label()
        Me.cboCandidatos = New System.Windows.Forms.ComboBox()
        Me.lblTitSeleccionCandidato = New System.Windows.Forms.Label()
        Me.barHerramientas = New System.Windows.Forms.ToolStrip()
        Me.fchFichas = New objFichas.Fichas()
        Me.pnlParametros.SuspendLayout()
        Me.pnlZonaDerecha.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlParametros
        '
        Me.pnlParametros.Controls.Add(Me.pnlZonaDerecha)
        Me.pnlParametros.Controls.Add(Me.barHerramientas)
        Me.pnlParametros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlParametros.Location = New System.Drawing.Point(170, 10)
        Me.pnlParametros.Name = "pnlParametros"
        Me.pnlParametros.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlParametros.Size = New System.Drawing.Size(521, 445)
        Me.pnlParametros.TabIndex = 1
        '
        'pnlZonaDerecha
        '
        Me.pnlZonaDerecha.AutoScroll = True
        Me.pnlZonaDerecha.BackColor = System.Drawing.Color.White
        Me.pnlZonaDerecha.Controls.Add(Me.lblTitValorPresentacion)
        Me.pnlZonaDerecha.Controls.Add(Me.cboCandidatos)
        Me.pnlZonaDerecha.Controls.Add(Me.lblTitSeleccionCandidato)
        Me.pnlZonaDerecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlZonaDerecha.Location = New System.Drawing.Point(10, 35)
        Me.pnlZonaDerecha.Name = "pnlZonaDerecha"
        Me.pnlZonaDerecha.Size = New System.Drawing.Size(501, 400)
        Me.pnlZonaDerecha.TabIndex = 0
        '
        'lblTitValorPresentacion
        '
        Me.lblTitValorPresentacion.Location = New System.Drawing.Point(156, 33)
        Me.lblTitValorPresentacion.Name = "lblTitValorPresentacion"
        Me.lblTitValorPresentacion.Size = New System.Drawing.Size(276, 49)
        Me.lblTitValorPresentacion.TabIndex = 2
        Me.lblTitValorPresentacion.Text = "VALOR DE PRESENTACIÓN"
        '
        'cboCandidatos
        '
        Me.cboCandidatos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCandidatos.FormattingEnabled = True
        Me.cboCandidatos.Location = New System.Drawing.Point(159, 9)
        Me.cboCandidatos.Name = "cboCandidatos"
        Me.cboCandidatos.Size = New System.Drawing.Size(273, 21)
        Me.cboCandidatos.TabIndex = 1
        '
        'lblTitSeleccionCandidato
        '
        Me.lblTitSeleccionCandidato.Location = New System.Drawing.Point(3, 12)
        Me.lblTitSeleccionCandidato.Name = "lblTitSeleccionCandidato"
        Me.lblTitSeleccionCandidato.Size = New System.Drawing.Size(150, 13)
        Me.lblTitSeleccionCandidato.TabIndex = 0
        Me.lblTitSeleccionCandidato.Text = "Seleccione Candidato"
        Me.lblTitSeleccionCandidato.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'barHerramientas
        '
        Me.barHerramientas.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.barHerramientas.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.barHerramientas.Location = New System.Drawing.Point(10, 10)
        Me.barHerramientas.Name = "barHerramientas"
        Me.barHerramientas.ShowItemToolTips = False
        Me.barHerramientas.Size = New System.Drawing.Size(501, 25)
        Me.barHerramientas.TabIndex = 0
        '
        'fchFichas
        '
        Me.fchFichas.BackColor = System.Drawing.Color.White
        Me.fchFichas.Dibujar = False
        Me.fchFichas.Dock = System.Windows.Forms.DockStyle.Left
        Me.fchFichas.Location = New System.Drawing.Point(10, 10)
        Me.fchFichas.Name = "fchFichas"
        Me.fchFichas.Size = New System.Drawing.Size(140, 445)
        Me.fchFichas.TabIndex = 0
        '
        'KeyConfigControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.pnlParametros)
        Me.Controls.Add(Me.fchFichas)
        Me.Name = "PresentacionCandidato"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Size = New System.Drawing.Size(701, 465)
        Me.pnlParametros.ResumeLayout(False)
        Me.pnlParametros.PerformLayout()
        Me.pnlZonaDerecha.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
