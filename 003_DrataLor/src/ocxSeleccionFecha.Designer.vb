<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxSeleccionFecha
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.calFecha2 = New System.Windows.Forms.MonthCalendar()
        Me.calFecha = New System.Windows.Forms.MonthCalendar()
        Me.rgRango = New System.Windows.Forms.RadioButton()
        Me.rgDiaHasta = New System.Windows.Forms.RadioButton()
        Me.rgQuincena = New System.Windows.Forms.RadioButton()
        Me.rgSemanal = New System.Windows.Forms.RadioButton()
        Me.rgDiaDesde = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.rgRango)
        Me.Panel1.Controls.Add(Me.rgDiaHasta)
        Me.Panel1.Controls.Add(Me.rgQuincena)
        Me.Panel1.Controls.Add(Me.rgSemanal)
        Me.Panel1.Controls.Add(Me.rgDiaDesde)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(470, 315)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.calFecha2)
        Me.Panel2.Controls.Add(Me.calFecha)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(5, 128)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(458, 180)
        Me.Panel2.TabIndex = 5
        '
        'calFecha2
        '
        Me.calFecha2.Location = New System.Drawing.Point(231, 9)
        Me.calFecha2.MinimumSize = New System.Drawing.Size(230, 0)
        Me.calFecha2.Name = "calFecha2"
        Me.calFecha2.ShowTodayCircle = False
        Me.calFecha2.TabIndex = 4
        '
        'calFecha
        '
        Me.calFecha.Location = New System.Drawing.Point(3, 9)
        Me.calFecha.MinimumSize = New System.Drawing.Size(230, 0)
        Me.calFecha.Name = "calFecha"
        Me.calFecha.ShowTodayCircle = False
        Me.calFecha.TabIndex = 4
        '
        'rgRango
        '
        Me.rgRango.AutoSize = True
        Me.rgRango.Dock = System.Windows.Forms.DockStyle.Top
        Me.rgRango.Location = New System.Drawing.Point(5, 111)
        Me.rgRango.Name = "rgTipoFecha4"
        Me.rgRango.Size = New System.Drawing.Size(458, 17)
        Me.rgRango.TabIndex = 4
        Me.rgRango.TabStop = True
        Me.rgRango.Text = "Rango"
        Me.rgRango.UseVisualStyleBackColor = True
        '
        'rgDiaHasta
        '
        Me.rgDiaHasta.AutoSize = True
        Me.rgDiaHasta.Dock = System.Windows.Forms.DockStyle.Top
        Me.rgDiaHasta.Location = New System.Drawing.Point(5, 94)
        Me.rgDiaHasta.Name = "rgTipoFecha2"
        Me.rgDiaHasta.Size = New System.Drawing.Size(458, 17)
        Me.rgDiaHasta.TabIndex = 3
        Me.rgDiaHasta.TabStop = True
        Me.rgDiaHasta.Text = "Al día"
        Me.rgDiaHasta.UseVisualStyleBackColor = True
        '
        'rgQuincena
        '
        Me.rgQuincena.AutoSize = True
        Me.rgQuincena.Dock = System.Windows.Forms.DockStyle.Top
        Me.rgQuincena.Location = New System.Drawing.Point(5, 77)
        Me.rgQuincena.Name = "rgTipoFecha5"
        Me.rgQuincena.Size = New System.Drawing.Size(458, 17)
        Me.rgQuincena.TabIndex = 2
        Me.rgQuincena.TabStop = True
        Me.rgQuincena.Text = "Quincenal"
        Me.rgQuincena.UseVisualStyleBackColor = True
        '
        'rgSemanal
        '
        Me.rgSemanal.AutoSize = True
        Me.rgSemanal.Dock = System.Windows.Forms.DockStyle.Top
        Me.rgSemanal.Location = New System.Drawing.Point(5, 60)
        Me.rgSemanal.Name = "rgTipoFecha1"
        Me.rgSemanal.Size = New System.Drawing.Size(458, 17)
        Me.rgSemanal.TabIndex = 1
        Me.rgSemanal.TabStop = True
        Me.rgSemanal.Text = "Semana"
        Me.rgSemanal.UseVisualStyleBackColor = True
        '
        'rgDiaDesde
        '
        Me.rgDiaDesde.AutoSize = True
        Me.rgDiaDesde.Dock = System.Windows.Forms.DockStyle.Top
        Me.rgDiaDesde.Location = New System.Drawing.Point(5, 43)
        Me.rgDiaDesde.Name = "rgTipoFecha3"
        Me.rgDiaDesde.Size = New System.Drawing.Size(458, 17)
        Me.rgDiaDesde.TabIndex = 0
        Me.rgDiaDesde.TabStop = True
        Me.rgDiaDesde.Text = "Del día"
        Me.rgDiaDesde.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblTitulo)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(5, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(458, 38)
        Me.Panel3.TabIndex = 5
        '
        'lblTitulo
        '
        Me.lblTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.Location = New System.Drawing.Point(5, 5)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(448, 28)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "lblTitulo"
        '
        'ocxSeleccionFecha
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ocxSeleccionFecha"
        Me.Size = New System.Drawing.Size(470, 315)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents calFecha As System.Windows.Forms.MonthCalendar
    Friend WithEvents rgDiaDesde As System.Windows.Forms.RadioButton
    Friend WithEvents rgDiaHasta As System.Windows.Forms.RadioButton
    Friend WithEvents rgSemanal As System.Windows.Forms.RadioButton
    Friend WithEvents rgRango As System.Windows.Forms.RadioButton
    Friend WithEvents calFecha2 As System.Windows.Forms.MonthCalendar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents rgQuincena As System.Windows.Forms.RadioButton
End Class
