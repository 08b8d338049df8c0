<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUsuario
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panDatos = New System.Windows.Forms.Panel()
        Me.panCamposDetalle = New System.Windows.Forms.Panel()
        Me.panTipo = New System.Windows.Forms.Panel()
        Me.rbAdministrador = New System.Windows.Forms.RadioButton()
        Me.rbPropietario = New System.Windows.Forms.RadioButton()
        Me.rbUsuario = New System.Windows.Forms.RadioButton()
        Me.txtLugarTrabajo = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblLugarTrabajo = New System.Windows.Forms.Label()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.lblPasswordRetype = New System.Windows.Forms.Label()
        Me.panBlancoDatos = New System.Windows.Forms.Panel()
        Me.tsCampos = New System.Windows.Forms.ToolStrip()
        Me.panDatos.SuspendLayout()
        Me.panCamposDetalle.SuspendLayout()
        Me.panTipo.SuspendLayout()
        Me.SuspendLayout()
        '
        'panDatos
        '
        Me.panDatos.BackColor = System.Drawing.SystemColors.Control
        Me.panDatos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDatos.Controls.Add(Me.panCamposDetalle)
        Me.panDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDatos.Location = New System.Drawing.Point(0, 52)
        Me.panDatos.Name = StringResolver.Decode(-2072616424)
        Me.panDatos.Size = New System.Drawing.Size(606, 184)
        Me.panDatos.TabIndex = 0
        '
        'panCamposDetalle
        '
        Me.panCamposDetalle.AutoScroll = True
        Me.panCamposDetalle.BackColor = System.Drawing.SystemColors.Window
        Me.panCamposDetalle.Controls.Add(Me.panTipo)
        Me.panCamposDetalle.Controls.Add(Me.txtLugarTrabajo)
        Me.panCamposDetalle.Controls.Add(Me.txtPassword)
        Me.panCamposDetalle.Controls.Add(Me.lblLugarTrabajo)
        Me.panCamposDetalle.Controls.Add(Me.lblTipo)
        Me.panCamposDetalle.Controls.Add(Me.lblNombre)
        Me.panCamposDetalle.Controls.Add(Me.txtNombre)
        Me.panCamposDetalle.Controls.Add(Me.lblPassword)
        Me.panCamposDetalle.Controls.Add(Me.txtLogin)
        Me.panCamposDetalle.Controls.Add(Me.lblLogin)
        Me.panCamposDetalle.Controls.Add(Me.txtTipo)
        Me.panCamposDetalle.Controls.Add(Me.lblPasswordRetype)
        Me.panCamposDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCamposDetalle.Location = New System.Drawing.Point(0, 0)
        Me.panCamposDetalle.Name = "panCamposDetalle"
        Me.panCamposDetalle.Size = New System.Drawing.Size(604, 182)
        Me.panCamposDetalle.TabIndex = 0
        '
        'panTipo
        '
        Me.panTipo.Controls.Add(Me.rbAdministrador)
        Me.panTipo.Controls.Add(Me.rbPropietario)
        Me.panTipo.Controls.Add(Me.rbUsuario)
        Me.panTipo.Location = New System.Drawing.Point(440, 110)
        Me.panTipo.Name = "panTipo"
        Me.panTipo.Size = New System.Drawing.Size(200, 73)
        Me.panTipo.TabIndex = 4
        Me.panTipo.Tag = "TipoUsuario"
        Me.panTipo.Visible = False
        '
        'rbAdministrador
        '
        Me.rbAdministrador.AutoSize = True
        Me.rbAdministrador.Location = New System.Drawing.Point(3, 49)
        Me.rbAdministrador.Name = "rbAdministrador"
        Me.rbAdministrador.Size = New System.Drawing.Size(111, 17)
        Me.rbAdministrador.TabIndex = 0
        Me.rbAdministrador.TabStop = True
        Me.rbAdministrador.Text = "General Captura"
        Me.rbAdministrador.UseVisualStyleBackColor = True
        '
        'rbPropietario
        '
        Me.rbPropietario.AutoSize = True
        Me.rbPropietario.Location = New System.Drawing.Point(3, 26)
        Me.rbPropietario.Name = "rbPropietario"
        Me.rbPropietario.Size = New System.Drawing.Size(90, 17)
        Me.rbPropietario.TabIndex = 0
        Me.rbPropietario.TabStop = True
        Me.rbPropietario.Text = "Propietario"
        Me.rbPropietario.UseVisualStyleBackColor = True
        '
        'rbUsuario
        '
        Me.rbUsuario.AutoSize = True
        Me.rbUsuario.Location = New System.Drawing.Point(3, 3)
        Me.rbUsuario.Name = "rbUsuario"
        Me.rbUsuario.Size = New System.Drawing.Size(65, 17)
        Me.rbUsuario.TabIndex = 0
        Me.rbUsuario.TabStop = True
        Me.rbUsuario.Text = "Usuario"
        Me.rbUsuario.UseVisualStyleBackColor = True
        '
        'txtLugarTrabajo
        '
        Me.txtLugarTrabajo.Location = New System.Drawing.Point(169, 116)
        Me.txtLugarTrabajo.MaxLength = 255
        Me.txtLugarTrabajo.Name = "txtLugarTrabajo"
        Me.txtLugarTrabajo.Size = New System.Drawing.Size(339, 20)
        Me.txtLugarTrabajo.TabIndex = 5
        Me.txtLugarTrabajo.Tag = "LugarTrabajo"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(169, 90)
        Me.txtPassword.MaxLength = 255
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(212, 20)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.Tag = String.Empty
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'lblLugarTrabajo
        '
        Me.lblLugarTrabajo.Location = New System.Drawing.Point(3, 119)
        Me.lblLugarTrabajo.Name = "lblLugarTrabajo"
        Me.lblLugarTrabajo.Size = New System.Drawing.Size(160, 15)
        Me.lblLugarTrabajo.TabIndex = 0
        Me.lblLugarTrabajo.Tag = String.Empty
        Me.lblLugarTrabajo.Text = "Lugar de trabajo:"
        Me.lblLugarTrabajo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipo
        '
        Me.lblTipo.Location = New System.Drawing.Point(437, 69)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(160, 15)
        Me.lblTipo.TabIndex = 0
        Me.lblTipo.Text = "Tipo:"
        Me.lblTipo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTipo.Visible = False
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(3, 93)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(160, 15)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Contraseña:"
        Me.lblNombre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(169, 64)
        Me.txtNombre.MaxLength = 255
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(212, 20)
        Me.txtNombre.TabIndex = 2
        Me.txtNombre.Tag = String.Empty
        Me.txtNombre.UseSystemPasswordChar = True
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(3, 67)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(160, 15)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "Contraseña:"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(169, 38)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(212, 20)
        Me.txtLogin.TabIndex = 1
        Me.txtLogin.Tag = "Usuario"
        '
        'lblLogin
        '
        Me.lblLogin.Location = New System.Drawing.Point(3, 41)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(160, 15)
        Me.lblLogin.TabIndex = 0
        Me.lblLogin.Text = "Nick:"
        Me.lblLogin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(169, 12)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(339, 20)
        Me.txtTipo.TabIndex = 0
        Me.txtTipo.Tag = "NombreCompleto"
        '
        'lblPasswordRetype
        '
        Me.lblPasswordRetype.Location = New System.Drawing.Point(3, 15)
        Me.lblPasswordRetype.Name = "lblPasswordRetype"
        Me.lblPasswordRetype.Size = New System.Drawing.Size(160, 15)
        Me.lblPasswordRetype.TabIndex = 0
        Me.lblPasswordRetype.Text = "Nombre completo:"
        Me.lblPasswordRetype.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panBlancoDatos
        '
        Me.panBlancoDatos.Location = New System.Drawing.Point(379, 334)
        Me.panBlancoDatos.Name = StringResolver.Decode(-2072617860)
        Me.panBlancoDatos.Padding = New System.Windows.Forms.Padding(10)
        Me.panBlancoDatos.Size = New System.Drawing.Size(200, 100)
        Me.panBlancoDatos.TabIndex = 2
        '
        'tsCampos
        '
        Me.tsCampos.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsCampos.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCampos.Location = New System.Drawing.Point(0, 27)
        Me.tsCampos.Name = "tsCampos"
        Me.tsCampos.ShowItemToolTips = False
        Me.tsCampos.Size = New System.Drawing.Size(606, 25)
        Me.tsCampos.TabIndex = 3
        '
        'frmUsuario
        '
        Me.ClientSize = New System.Drawing.Size(606, 236)
        Me.Controls.Add(Me.panDatos)
        Me.Controls.Add(Me.tsCampos)
        Me.Controls.Add(Me.panBlancoDatos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmUsuario"
        Me.Controls.SetChildIndex(Me.panBlancoDatos, 0)
        Me.Controls.SetChildIndex(Me.tsCampos, 0)
        Me.Controls.SetChildIndex(Me.panDatos, 0)
        Me.panDatos.ResumeLayout(False)
        Me.panCamposDetalle.ResumeLayout(False)
        Me.panCamposDetalle.PerformLayout()
        Me.panTipo.ResumeLayout(False)
        Me.panTipo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panDatos As System.Windows.Forms.Panel
    Friend WithEvents panCamposDetalle As System.Windows.Forms.Panel
    Friend WithEvents lblLugarTrabajo As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents lblLogin As System.Windows.Forms.Label
    Friend WithEvents panBlancoDatos As System.Windows.Forms.Panel
    Friend WithEvents tsCampos As System.Windows.Forms.ToolStrip
    Friend WithEvents panTipo As System.Windows.Forms.Panel
    Friend WithEvents rbAdministrador As System.Windows.Forms.RadioButton
    Friend WithEvents rbPropietario As System.Windows.Forms.RadioButton
    Friend WithEvents rbUsuario As System.Windows.Forms.RadioButton
    Friend WithEvents txtLugarTrabajo As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblTipo As System.Windows.Forms.Label
    Friend WithEvents lblPasswordRetype As System.Windows.Forms.Label
End Class
