<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntrada
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents panelPrincipal As System.Windows.Forms.Panel
    Friend WithEvents comboConexiones As System.Windows.Forms.ComboBox
    Friend WithEvents botonAceptar As System.Windows.Forms.Button
    Friend WithEvents labelUsuario As System.Windows.Forms.Label
    Friend WithEvents botonSalir As System.Windows.Forms.Button
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents labelClave As System.Windows.Forms.Label
    Friend WithEvents labelConexion As System.Windows.Forms.Label
    Friend WithEvents txtClave As System.Windows.Forms.TextBox
    Friend WithEvents panelCargando As System.Windows.Forms.Panel
    Friend WithEvents barraProgreso As System.Windows.Forms.ProgressBar
    Friend WithEvents labelInfoProgreso As System.Windows.Forms.Label
    Friend WithEvents labelVersion As System.Windows.Forms.Label
    Friend WithEvents ImagenLogo As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntrada))
        Me.panelPrincipal = New System.Windows.Forms.Panel()
        Me.ImagenLogo = New System.Windows.Forms.PictureBox()
        Me.labelVersion = New System.Windows.Forms.Label()
        Me.comboConexiones = New System.Windows.Forms.ComboBox()
        Me.botonAceptar = New System.Windows.Forms.Button()
        Me.labelUsuario = New System.Windows.Forms.Label()
        Me.botonSalir = New System.Windows.Forms.Button()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.labelClave = New System.Windows.Forms.Label()
        Me.labelConexion = New System.Windows.Forms.Label()
        Me.txtClave = New System.Windows.Forms.TextBox()
        Me.panelCargando = New System.Windows.Forms.Panel()
        Me.barraProgreso = New System.Windows.Forms.ProgressBar()
        Me.labelInfoProgreso = New System.Windows.Forms.Label()
        Me.panelPrincipal.SuspendLayout()
        CType(Me.ImagenLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelCargando.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelPrincipal
        '
        Me.panelPrincipal.Controls.Add(Me.ImagenLogo)
        Me.panelPrincipal.Controls.Add(Me.labelVersion)
        Me.panelPrincipal.Controls.Add(Me.comboConexiones)
        Me.panelPrincipal.Controls.Add(Me.botonAceptar)
        Me.panelPrincipal.Controls.Add(Me.labelUsuario)
        Me.panelPrincipal.Controls.Add(Me.botonSalir)
        Me.panelPrincipal.Controls.Add(Me.txtUsuario)
        Me.panelPrincipal.Controls.Add(Me.labelClave)
        Me.panelPrincipal.Controls.Add(Me.labelConexion)
        Me.panelPrincipal.Controls.Add(Me.txtClave)
        Me.panelPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.panelPrincipal.Name = "panelPrincipal"
        Me.panelPrincipal.Size = New System.Drawing.Size(495, 151)
        Me.panelPrincipal.TabIndex = 0
        '
        'ImagenLogo
        '
        Me.ImagenLogo.Image = CType(resources.GetObject("ImagenLogo.Image"), System.Drawing.Image)
        Me.ImagenLogo.Location = New System.Drawing.Point(30, 12)
        Me.ImagenLogo.Name = "ImagenLogo"
        Me.ImagenLogo.Size = New System.Drawing.Size(90, 120)
        Me.ImagenLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ImagenLogo.TabIndex = 6
        Me.ImagenLogo.TabStop = False
        '
        'labelVersion
        '
        Me.labelVersion.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.labelVersion.Location = New System.Drawing.Point(0, 138)
        Me.labelVersion.Name = "labelVersion"
        Me.labelVersion.Size = New System.Drawing.Size(495, 13)
        Me.labelVersion.TabIndex = 5
        Me.labelVersion.Text = "Versión: "
        Me.labelVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelVersion.Visible = False
        '
        'comboConexiones
        '
        Me.comboConexiones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboConexiones.FormattingEnabled = True
        Me.comboConexiones.Location = New System.Drawing.Point(209, 71)
        Me.comboConexiones.Name = "comboConexiones"
        Me.comboConexiones.Size = New System.Drawing.Size(252, 21)
        Me.comboConexiones.TabIndex = 2
        '
        'botonAceptar
        '
        Me.botonAceptar.Location = New System.Drawing.Point(209, 98)
        Me.botonAceptar.Name = "botonAceptar"
        Me.botonAceptar.Size = New System.Drawing.Size(75, 23)
        Me.botonAceptar.TabIndex = 3
        Me.botonAceptar.Text = "Aceptar"
        Me.botonAceptar.UseVisualStyleBackColor = True
        '
        'labelUsuario
        '
        Me.labelUsuario.Location = New System.Drawing.Point(103, 23)
        Me.labelUsuario.Name = "labelUsuario"
        Me.labelUsuario.Size = New System.Drawing.Size(100, 13)
        Me.labelUsuario.TabIndex = 0
        Me.labelUsuario.Text = "Usuario:"
        Me.labelUsuario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'botonSalir
        '
        Me.botonSalir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.botonSalir.Location = New System.Drawing.Point(290, 98)
        Me.botonSalir.Name = "botonSalir"
        Me.botonSalir.Size = New System.Drawing.Size(75, 23)
        Me.botonSalir.TabIndex = 4
        Me.botonSalir.Text = "Salir"
        Me.botonSalir.UseVisualStyleBackColor = True
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(209, 20)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(208, 20)
        Me.txtUsuario.TabIndex = 0
        '
        'labelClave
        '
        Me.labelClave.Location = New System.Drawing.Point(106, 75)
        Me.labelClave.Name = "labelClave"
        Me.labelClave.Size = New System.Drawing.Size(97, 13)
        Me.labelClave.TabIndex = 0
        Me.labelClave.Text = "Conexiones:"
        Me.labelClave.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelConexion
        '
        Me.labelConexion.Location = New System.Drawing.Point(106, 49)
        Me.labelConexion.Name = "labelConexion"
        Me.labelConexion.Size = New System.Drawing.Size(97, 13)
        Me.labelConexion.TabIndex = 0
        Me.labelConexion.Text = "Contraseña:"
        Me.labelConexion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(209, 46)
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(208, 20)
        Me.txtClave.TabIndex = 1
        Me.txtClave.UseSystemPasswordChar = True
        '
        'panelCargando
        '
        Me.panelCargando.Controls.Add(Me.barraProgreso)
        Me.panelCargando.Controls.Add(Me.labelInfoProgreso)
        Me.panelCargando.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelCargando.Location = New System.Drawing.Point(0, 0)
        Me.panelCargando.Name = "panelCargando"
        Me.panelCargando.Padding = New System.Windows.Forms.Padding(30)
        Me.panelCargando.Size = New System.Drawing.Size(495, 151)
        Me.panelCargando.TabIndex = 1
        '
        'barraProgreso
        '
        Me.barraProgreso.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraProgreso.Location = New System.Drawing.Point(30, 58)
        Me.barraProgreso.Name = "barraProgreso"
        Me.barraProgreso.Size = New System.Drawing.Size(435, 21)
        Me.barraProgreso.Step = 1
        Me.barraProgreso.TabIndex = 0
        '
        'labelInfoProgreso
        '
        Me.labelInfoProgreso.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelInfoProgreso.Location = New System.Drawing.Point(30, 30)
        Me.labelInfoProgreso.Name = "labelInfoProgreso"
        Me.labelInfoProgreso.Size = New System.Drawing.Size(435, 28)
        Me.labelInfoProgreso.TabIndex = 1
        Me.labelInfoProgreso.Text = "Buscando actualizaciones"
        Me.labelInfoProgreso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmEntrada
        '
        Me.AcceptButton = Me.botonAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.botonSalir
        Me.ClientSize = New System.Drawing.Size(495, 151)
        Me.Controls.Add(Me.panelPrincipal)
        Me.Controls.Add(Me.panelCargando)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntrada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmEntrada"
        Me.panelPrincipal.ResumeLayout(False)
        Me.panelPrincipal.PerformLayout()
        CType(Me.ImagenLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelCargando.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
