<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrupoTrabajo
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtGrupo = New System.Windows.Forms.TextBox()
        Me.lblIdGrupo = New System.Windows.Forms.Label()
        Me.ts = New System.Windows.Forms.ToolStrip()
        Me.pnlMaestro = New System.Windows.Forms.Panel()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.tc = New System.Windows.Forms.TabControl()
        Me.tpOpciones = New System.Windows.Forms.TabPage()
        Me.pnlBarra = New System.Windows.Forms.Panel()
        Me.btnDesmarcarTodos = New System.Windows.Forms.Button()
        Me.btnMarcarTodos = New System.Windows.Forms.Button()
        Me.pnlMaestro.SuspendLayout()
        Me.tc.SuspendLayout()
        Me.tpOpciones.SuspendLayout()
        Me.pnlBarra.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtGrupo
        '
        Me.txtGrupo.Location = New System.Drawing.Point(168, 12)
        Me.txtGrupo.Name = "txtGrupo"
        Me.txtGrupo.Size = New System.Drawing.Size(502, 20)
        Me.txtGrupo.TabIndex = 2
        Me.txtGrupo.Tag = System.String.Empty
        '
        'lblIdGrupo
        '
        Me.lblIdGrupo.Location = New System.Drawing.Point(2, 14)
        Me.lblIdGrupo.Name = "lblIdGrupo"
        Me.lblIdGrupo.Size = New System.Drawing.Size(160, 15)
        Me.lblIdGrupo.TabIndex = 1
        Me.lblIdGrupo.Text = "Nombre del grupo :"
        Me.lblIdGrupo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ts
        '
        Me.ts.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ts.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts.Location = New System.Drawing.Point(0, 0)
        Me.ts.Name = "ts"
        Me.ts.ShowItemToolTips = False
        Me.ts.Size = New System.Drawing.Size(833, 25)
        Me.ts.TabIndex = 3
        '
        'pnlMaestro
        '
        Me.pnlMaestro.BackColor = System.Drawing.Color.Transparent
        Me.pnlMaestro.Controls.Add(Me.lblUsuario)
        Me.pnlMaestro.Controls.Add(Me.txtGrupo)
        Me.pnlMaestro.Controls.Add(Me.lblIdGrupo)
        Me.pnlMaestro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMaestro.Location = New System.Drawing.Point(0, 25)
        Me.pnlMaestro.Name = "pnlMaestro"
        Me.pnlMaestro.Size = New System.Drawing.Size(833, 62)
        Me.pnlMaestro.TabIndex = 4
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Location = New System.Drawing.Point(1, 41)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(123, 13)
        Me.lblUsuario.TabIndex = 3
        Me.lblUsuario.Text = "OPCIONES DE MENÉ :"
        '
        'tc
        '
        Me.tc.Controls.Add(Me.tpOpciones)
        Me.tc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc.Location = New System.Drawing.Point(0, 87)
        Me.tc.Name = "tc"
        Me.tc.SelectedIndex = 0
        Me.tc.Size = New System.Drawing.Size(833, 379)
        Me.tc.TabIndex = 5
        '
        'tpOpciones
        '
        Me.tpOpciones.Controls.Add(Me.pnlBarra)
        Me.tpOpciones.Location = New System.Drawing.Point(4, 22)
        Me.tpOpciones.Name = "tpOpciones"
        Me.tpOpciones.Padding = New System.Windows.Forms.Padding(5)
        Me.tpOpciones.Size = New System.Drawing.Size(825, 353)
        Me.tpOpciones.TabIndex = 0
        Me.tpOpciones.Text = "tpOpciones"
        Me.tpOpciones.UseVisualStyleBackColor = True
        '
        'pnlBarra
        '
        Me.pnlBarra.Controls.Add(Me.btnDesmarcarTodos)
        Me.pnlBarra.Controls.Add(Me.btnMarcarTodos)
        Me.pnlBarra.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarra.Location = New System.Drawing.Point(5, 5)
        Me.pnlBarra.Name = "pnlBarra"
        Me.pnlBarra.Size = New System.Drawing.Size(815, 23)
        Me.pnlBarra.TabIndex = 0
        '
        'btnDesmarcarTodos
        '
        Me.btnDesmarcarTodos.Location = New System.Drawing.Point(81, 0)
        Me.btnDesmarcarTodos.Name = "btnDesmarcarTodos"
        Me.btnDesmarcarTodos.Size = New System.Drawing.Size(75, 23)
        Me.btnDesmarcarTodos.TabIndex = 1
        Me.btnDesmarcarTodos.Text = "Desmarcar Todos"
        Me.btnDesmarcarTodos.UseVisualStyleBackColor = True
        '
        'btnMarcarTodos
        '
        Me.btnMarcarTodos.Location = New System.Drawing.Point(0, 0)
        Me.btnMarcarTodos.Name = "btnMarcarTodos"
        Me.btnMarcarTodos.Size = New System.Drawing.Size(75, 23)
        Me.btnMarcarTodos.TabIndex = 0
        Me.btnMarcarTodos.Text = "Marcar Todos"
        Me.btnMarcarTodos.UseVisualStyleBackColor = True
        '
        'frmGrupoTrabajo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(833, 466)
        Me.Controls.Add(Me.tc)
        Me.Controls.Add(Me.pnlMaestro)
        Me.Controls.Add(Me.ts)
        Me.DoubleBuffered = True
        Me.Name = "frmGrupoTrabajo"
        Me.Text = "frmGrupoTrabajo"
        Me.pnlMaestro.ResumeLayout(False)
        Me.pnlMaestro.PerformLayout()
        Me.tc.ResumeLayout(False)
        Me.tpOpciones.ResumeLayout(False)
        Me.pnlBarra.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lblIdGrupo As System.Windows.Forms.Label
    Friend WithEvents ts As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlMaestro As System.Windows.Forms.Panel
    Friend WithEvents tc As System.Windows.Forms.TabControl
    Friend WithEvents tpOpciones As System.Windows.Forms.TabPage
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents pnlBarra As System.Windows.Forms.Panel
    Friend WithEvents btnDesmarcarTodos As System.Windows.Forms.Button
    Friend WithEvents btnMarcarTodos As System.Windows.Forms.Button
End Class
