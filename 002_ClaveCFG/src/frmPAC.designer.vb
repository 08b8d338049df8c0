<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPAC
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
        Me.tlsCFG_Herramientas = New System.Windows.Forms.ToolStrip()
        Me.pnlDatos = New System.Windows.Forms.Panel()
        Me.pnlLienzo = New System.Windows.Forms.Panel()
        Me.pnlSwicth = New System.Windows.Forms.Panel()
        Me.chkActivar = New System.Windows.Forms.CheckBox()
        Me.txtRepositorio = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblRepositorio = New System.Windows.Forms.Label()
        Me.lblPAC_Password = New System.Windows.Forms.Label()
        Me.lblPAC_Usuario = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.pnlPAC_Radio = New System.Windows.Forms.Panel()
        Me.rdbServicio_Produccion = New System.Windows.Forms.RadioButton()
        Me.rdbServicio_Prueba = New System.Windows.Forms.RadioButton()
        Me.rdbServicio_Demo = New System.Windows.Forms.RadioButton()
        Me.pnlAxiliar = New System.Windows.Forms.Panel()
        Me.lblPAC_ServicioElegido = New System.Windows.Forms.Label()
        Me.pnlDatos.SuspendLayout()
        Me.pnlLienzo.SuspendLayout()
        Me.pnlSwicth.SuspendLayout()
        Me.pnlPAC_Radio.SuspendLayout()
        Me.pnlAxiliar.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlsCFG_Herramientas
        '
        Me.tlsCFG_Herramientas.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsCFG_Herramientas.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsCFG_Herramientas.Location = New System.Drawing.Point(0, 27)
        Me.tlsCFG_Herramientas.Name = "tlsCFG_Herramientas"
        Me.tlsCFG_Herramientas.ShowItemToolTips = False
        Me.tlsCFG_Herramientas.Size = New System.Drawing.Size(603, 25)
        Me.tlsCFG_Herramientas.TabIndex = 109
        '
        'pnlDatos
        '
        Me.pnlDatos.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDatos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDatos.Controls.Add(Me.pnlLienzo)
        Me.pnlDatos.Location = New System.Drawing.Point(66, 83)
        Me.pnlDatos.Name = StringResolver.Decode(-2072616424)
        Me.pnlDatos.Size = New System.Drawing.Size(587, 244)
        Me.pnlDatos.TabIndex = 108
        '
        'pnlLienzo
        '
        Me.pnlLienzo.AutoScroll = True
        Me.pnlLienzo.BackColor = System.Drawing.SystemColors.Window
        Me.pnlLienzo.Controls.Add(Me.pnlSwicth)
        Me.pnlLienzo.Controls.Add(Me.pnlPAC_Radio)
        Me.pnlLienzo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLienzo.Location = New System.Drawing.Point(0, 0)
        Me.pnlLienzo.Name = "pnlLienzo"
        Me.pnlLienzo.Size = New System.Drawing.Size(585, 242)
        Me.pnlLienzo.TabIndex = 0
        '
        'pnlSwicth
        '
        Me.pnlSwicth.AutoSize = True
        Me.pnlSwicth.Controls.Add(Me.chkActivar)
        Me.pnlSwicth.Controls.Add(Me.txtRepositorio)
        Me.pnlSwicth.Controls.Add(Me.txtPassword)
        Me.pnlSwicth.Controls.Add(Me.lblRepositorio)
        Me.pnlSwicth.Controls.Add(Me.lblPAC_Password)
        Me.pnlSwicth.Controls.Add(Me.lblPAC_Usuario)
        Me.pnlSwicth.Controls.Add(Me.txtUsuario)
        Me.pnlSwicth.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSwicth.Location = New System.Drawing.Point(0, 63)
        Me.pnlSwicth.Name = "pnlSwicth"
        Me.pnlSwicth.Size = New System.Drawing.Size(585, 105)
        Me.pnlSwicth.TabIndex = 1
        '
        'chkActivar
        '
        Me.chkActivar.AutoSize = True
        Me.chkActivar.Location = New System.Drawing.Point(169, 85)
        Me.chkActivar.Name = "chkActivar"
        Me.chkActivar.Size = New System.Drawing.Size(139, 17)
        Me.chkActivar.TabIndex = 3
        Me.chkActivar.Text = "Activar reconocimiento"
        Me.chkActivar.UseVisualStyleBackColor = True
        '
        'txtRepositorio
        '
        Me.txtRepositorio.Location = New System.Drawing.Point(169, 7)
        Me.txtRepositorio.Name = "txtRepositorio"
        Me.txtRepositorio.Size = New System.Drawing.Size(339, 20)
        Me.txtRepositorio.TabIndex = 0
        Me.txtRepositorio.Tag = "0"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(169, 59)
        Me.txtPassword.MaxLength = 255
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(212, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Tag = ""
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'lblRepositorio
        '
        Me.lblRepositorio.Location = New System.Drawing.Point(3, 10)
        Me.lblRepositorio.Name = "lblRepositorio"
        Me.lblRepositorio.Size = New System.Drawing.Size(160, 15)
        Me.lblRepositorio.TabIndex = 0
        Me.lblRepositorio.Text = "Repositorio"
        Me.lblRepositorio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPAC_Password
        '
        Me.lblPAC_Password.Location = New System.Drawing.Point(3, 62)
        Me.lblPAC_Password.Name = "lblPAC_Password"
        Me.lblPAC_Password.Size = New System.Drawing.Size(160, 15)
        Me.lblPAC_Password.TabIndex = 0
        Me.lblPAC_Password.Text = "Contraseña"
        Me.lblPAC_Password.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPAC_Usuario
        '
        Me.lblPAC_Usuario.Location = New System.Drawing.Point(3, 36)
        Me.lblPAC_Usuario.Name = "lblPAC_Usuario"
        Me.lblPAC_Usuario.Size = New System.Drawing.Size(160, 15)
        Me.lblPAC_Usuario.TabIndex = 0
        Me.lblPAC_Usuario.Text = "Usuario"
        Me.lblPAC_Usuario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(169, 33)
        Me.txtUsuario.MaxLength = 255
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(212, 20)
        Me.txtUsuario.TabIndex = 1
        Me.txtUsuario.Tag = ""
        Me.txtUsuario.UseSystemPasswordChar = True
        '
        'pnlPAC_Radio
        '
        Me.pnlPAC_Radio.AutoSize = True
        Me.pnlPAC_Radio.Controls.Add(Me.rdbServicio_Produccion)
        Me.pnlPAC_Radio.Controls.Add(Me.rdbServicio_Prueba)
        Me.pnlPAC_Radio.Controls.Add(Me.rdbServicio_Demo)
        Me.pnlPAC_Radio.Controls.Add(Me.pnlAxiliar)
        Me.pnlPAC_Radio.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPAC_Radio.Location = New System.Drawing.Point(0, 0)
        Me.pnlPAC_Radio.Name = "pnlPAC_Radio"
        Me.pnlPAC_Radio.Size = New System.Drawing.Size(585, 63)
        Me.pnlPAC_Radio.TabIndex = 0
        Me.pnlPAC_Radio.Tag = "BDPACServidor"
        '
        'rdbServicio_Produccion
        '
        Me.rdbServicio_Produccion.AutoSize = True
        Me.rdbServicio_Produccion.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbServicio_Produccion.Location = New System.Drawing.Point(163, 42)
        Me.rdbServicio_Produccion.Name = "rdbServicio_Produccion"
        Me.rdbServicio_Produccion.Padding = New System.Windows.Forms.Padding(2)
        Me.rdbServicio_Produccion.Size = New System.Drawing.Size(422, 21)
        Me.rdbServicio_Produccion.TabIndex = 2
        Me.rdbServicio_Produccion.Text = "Producción"
        Me.rdbServicio_Produccion.UseVisualStyleBackColor = True
        Me.rdbServicio_Produccion.Visible = False
        '
        'rdbServicio_Prueba
        '
        Me.rdbServicio_Prueba.AutoSize = True
        Me.rdbServicio_Prueba.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbServicio_Prueba.Location = New System.Drawing.Point(163, 21)
        Me.rdbServicio_Prueba.Name = "rdbServicio_Prueba"
        Me.rdbServicio_Prueba.Padding = New System.Windows.Forms.Padding(2)
        Me.rdbServicio_Prueba.Size = New System.Drawing.Size(422, 21)
        Me.rdbServicio_Prueba.TabIndex = 1
        Me.rdbServicio_Prueba.Text = "Prueba"
        Me.rdbServicio_Prueba.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rdbServicio_Prueba.UseVisualStyleBackColor = True
        Me.rdbServicio_Prueba.Visible = False
        '
        'rdbServicio_Demo
        '
        Me.rdbServicio_Demo.AutoSize = True
        Me.rdbServicio_Demo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdbServicio_Demo.Location = New System.Drawing.Point(163, 0)
        Me.rdbServicio_Demo.Name = "rdbServicio_Demo"
        Me.rdbServicio_Demo.Padding = New System.Windows.Forms.Padding(2)
        Me.rdbServicio_Demo.Size = New System.Drawing.Size(422, 21)
        Me.rdbServicio_Demo.TabIndex = 0
        Me.rdbServicio_Demo.Text = "Demo"
        Me.rdbServicio_Demo.UseVisualStyleBackColor = True
        '
        'pnlAxiliar
        '
        Me.pnlAxiliar.Controls.Add(Me.lblPAC_ServicioElegido)
        Me.pnlAxiliar.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAxiliar.Location = New System.Drawing.Point(0, 0)
        Me.pnlAxiliar.Name = "pnlAxiliar"
        Me.pnlAxiliar.Size = New System.Drawing.Size(163, 63)
        Me.pnlAxiliar.TabIndex = 3
        '
        'lblPAC_ServicioElegido
        '
        Me.lblPAC_ServicioElegido.Location = New System.Drawing.Point(-4, 4)
        Me.lblPAC_ServicioElegido.Name = "lblPAC_ServicioElegido"
        Me.lblPAC_ServicioElegido.Size = New System.Drawing.Size(160, 15)
        Me.lblPAC_ServicioElegido.TabIndex = 0
        Me.lblPAC_ServicioElegido.Text = "Servicio a utilizar:"
        Me.lblPAC_ServicioElegido.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmPAC
        '
        Me.ClientSize = New System.Drawing.Size(603, 339)
        Me.Controls.Add(Me.tlsCFG_Herramientas)
        Me.Controls.Add(Me.pnlDatos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmPAC"
        Me.Controls.SetChildIndex(Me.pnlDatos, 0)
        Me.Controls.SetChildIndex(Me.tlsCFG_Herramientas, 0)
        Me.pnlDatos.ResumeLayout(False)
        Me.pnlLienzo.ResumeLayout(False)
        Me.pnlLienzo.PerformLayout()
        Me.pnlSwicth.ResumeLayout(False)
        Me.pnlSwicth.PerformLayout()
        Me.pnlPAC_Radio.ResumeLayout(False)
        Me.pnlPAC_Radio.PerformLayout()
        Me.pnlAxiliar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlsCFG_Herramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlDatos As System.Windows.Forms.Panel
    Friend WithEvents pnlLienzo As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPAC_Password As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents lblPAC_Usuario As System.Windows.Forms.Label
    Friend WithEvents txtRepositorio As System.Windows.Forms.TextBox
    Friend WithEvents lblRepositorio As System.Windows.Forms.Label
    Friend WithEvents pnlPAC_Radio As System.Windows.Forms.Panel
    Friend WithEvents rdbServicio_Produccion As System.Windows.Forms.RadioButton
    Friend WithEvents rdbServicio_Prueba As System.Windows.Forms.RadioButton
    Friend WithEvents chkActivar As System.Windows.Forms.CheckBox
    Friend WithEvents rdbServicio_Demo As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSwicth As System.Windows.Forms.Panel
    Friend WithEvents pnlAxiliar As System.Windows.Forms.Panel
    Friend WithEvents lblPAC_ServicioElegido As System.Windows.Forms.Label
End Class
