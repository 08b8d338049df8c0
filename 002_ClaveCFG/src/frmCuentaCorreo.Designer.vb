<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCuentaCorreo
    Inherits frmDatos

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ScrollPanel = New System.Windows.Forms.Panel()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.RadioPanel = New System.Windows.Forms.Panel()
        Me.PlainRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecureRadioButton = New System.Windows.Forms.RadioButton()
        Me.HiddenRadioButton = New System.Windows.Forms.RadioButton()
        Me.ServerTitle = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.SecondaryTextBox = New System.Windows.Forms.TextBox()
        Me.PlainLabel = New System.Windows.Forms.Label()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.AdvancedPanel = New System.Windows.Forms.Panel()
        Me.HiddenCheckBox = New System.Windows.Forms.CheckBox()
        Me.TlsCheckBox = New System.Windows.Forms.CheckBox()
        Me.ServerTextBox = New System.Windows.Forms.TextBox()
        Me.ServerLabel = New System.Windows.Forms.Label()
        Me.PortLabel = New System.Windows.Forms.Label()
        Me.PortTextBox = New System.Windows.Forms.TextBox()
        Me.AdvancedTitle = New System.Windows.Forms.Label()
        Me.CredentialsPanel = New System.Windows.Forms.Panel()
        Me.UserTextBox = New System.Windows.Forms.TextBox()
        Me.CredentialsTitle = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.ServerPanel = New System.Windows.Forms.Panel()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.SslCheckBox = New System.Windows.Forms.CheckBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.AuthCheckBox = New System.Windows.Forms.CheckBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.MainPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.RadioPanel.SuspendLayout()
        Me.AdvancedPanel.SuspendLayout()
        Me.CredentialsPanel.SuspendLayout()
        Me.ServerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MainPanel.Controls.Add(Me.ScrollPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 52)
        Me.MainPanel.Name = StringResolver.Decode(-2072616424)
        Me.MainPanel.Size = New System.Drawing.Size(634, 470)
        Me.MainPanel.TabIndex = 2
        '
        'ScrollPanel
        '
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ScrollPanel.Controls.Add(Me.OptionsPanel)
        Me.ScrollPanel.Controls.Add(Me.AdvancedPanel)
        Me.ScrollPanel.Controls.Add(Me.CredentialsPanel)
        Me.ScrollPanel.Controls.Add(Me.ServerPanel)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollPanel.Name = "ScrollPanel"
        Me.ScrollPanel.Size = New System.Drawing.Size(634, 470)
        Me.ScrollPanel.TabIndex = 0
        '
        'OptionsPanel
        '
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.Controls.Add(Me.RadioPanel)
        Me.OptionsPanel.Controls.Add(Me.ServerTitle)
        Me.OptionsPanel.Controls.Add(Me.DescriptionLabel)
        Me.OptionsPanel.Controls.Add(Me.DescriptionTextBox)
        Me.OptionsPanel.Controls.Add(Me.SecondaryTextBox)
        Me.OptionsPanel.Controls.Add(Me.PlainLabel)
        Me.OptionsPanel.Controls.Add(Me.SecondaryLabel)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionsPanel.Location = New System.Drawing.Point(0, 294)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.OptionsPanel.Size = New System.Drawing.Size(634, 130)
        Me.OptionsPanel.TabIndex = 3
        Me.OptionsPanel.Tag = String.Empty
        '
        'RadioPanel
        '
        Me.RadioPanel.Controls.Add(Me.PlainRadioButton)
        Me.RadioPanel.Controls.Add(Me.SecureRadioButton)
        Me.RadioPanel.Controls.Add(Me.HiddenRadioButton)
        Me.RadioPanel.Location = New System.Drawing.Point(169, 76)
        Me.RadioPanel.Name = "RadioPanel"
        Me.RadioPanel.Size = New System.Drawing.Size(200, 46)
        Me.RadioPanel.TabIndex = 8
        Me.RadioPanel.Tag = "optTipoServidor"
        '
        'PlainRadioButton
        '
        Me.PlainRadioButton.AutoSize = True
        Me.PlainRadioButton.Location = New System.Drawing.Point(0, 2)
        Me.PlainRadioButton.Name = "PlainRadioButton"
        Me.PlainRadioButton.Size = New System.Drawing.Size(65, 17)
        Me.PlainRadioButton.TabIndex = 2
        Me.PlainRadioButton.TabStop = True
        Me.PlainRadioButton.Text = "radio1"
        Me.PlainRadioButton.UseVisualStyleBackColor = True
        '
        'SecureRadioButton
        '
        Me.SecureRadioButton.AutoSize = True
        Me.SecureRadioButton.Location = New System.Drawing.Point(0, 25)
        Me.SecureRadioButton.Name = "SecureRadioButton"
        Me.SecureRadioButton.Size = New System.Drawing.Size(45, 17)
        Me.SecureRadioButton.TabIndex = 3
        Me.SecureRadioButton.TabStop = True
        Me.SecureRadioButton.Text = "IMAP"
        Me.SecureRadioButton.UseVisualStyleBackColor = True
        '
        'HiddenRadioButton
        '
        Me.HiddenRadioButton.AutoSize = True
        Me.HiddenRadioButton.Location = New System.Drawing.Point(141, 25)
        Me.HiddenRadioButton.Name = "HiddenRadioButton"
        Me.HiddenRadioButton.Size = New System.Drawing.Size(45, 17)
        Me.HiddenRadioButton.TabIndex = 4
        Me.HiddenRadioButton.TabStop = True
        Me.HiddenRadioButton.Text = "POP"
        Me.HiddenRadioButton.UseVisualStyleBackColor = True
        Me.HiddenRadioButton.Visible = False
        '
        'ServerTitle
        '
        Me.ServerTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.ServerTitle.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerTitle.Location = New System.Drawing.Point(5, 5)
        Me.ServerTitle.Name = "ServerTitle"
        Me.ServerTitle.Size = New System.Drawing.Size(624, 16)
        Me.ServerTitle.TabIndex = 7
        Me.ServerTitle.Text = "lblTipoServidor"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 27)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "lblTipoServidor"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(169, 24)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(339, 20)
        Me.DescriptionTextBox.TabIndex = 0
        Me.DescriptionTextBox.Tag = "txtServidorEntrada"
        '
        'SecondaryTextBox
        '
        Me.SecondaryTextBox.Location = New System.Drawing.Point(169, 50)
        Me.SecondaryTextBox.Name = "SecondaryTextBox"
        Me.SecondaryTextBox.Size = New System.Drawing.Size(89, 20)
        Me.SecondaryTextBox.TabIndex = 1
        Me.SecondaryTextBox.Tag = "txtPuertoEntrada"
        '
        'PlainLabel
        '
        Me.PlainLabel.Location = New System.Drawing.Point(3, 78)
        Me.PlainLabel.Name = "PlainLabel"
        Me.PlainLabel.Size = New System.Drawing.Size(160, 15)
        Me.PlainLabel.TabIndex = 0
        Me.PlainLabel.Tag = String.Empty
        Me.PlainLabel.Text = "lblTipoConexion"
        Me.PlainLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.Location = New System.Drawing.Point(3, 53)
        Me.SecondaryLabel.Name = "SecondaryLabel"
        Me.SecondaryLabel.Size = New System.Drawing.Size(160, 15)
        Me.SecondaryLabel.TabIndex = 0
        Me.SecondaryLabel.Text = "lblEmailRespuesta"
        Me.SecondaryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AdvancedPanel
        '
        Me.AdvancedPanel.AutoSize = True
        Me.AdvancedPanel.Controls.Add(Me.HiddenCheckBox)
        Me.AdvancedPanel.Controls.Add(Me.TlsCheckBox)
        Me.AdvancedPanel.Controls.Add(Me.ServerTextBox)
        Me.AdvancedPanel.Controls.Add(Me.ServerLabel)
        Me.AdvancedPanel.Controls.Add(Me.PortLabel)
        Me.AdvancedPanel.Controls.Add(Me.PortTextBox)
        Me.AdvancedPanel.Controls.Add(Me.AdvancedTitle)
        Me.AdvancedPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AdvancedPanel.Location = New System.Drawing.Point(0, 189)
        Me.AdvancedPanel.Name = "AdvancedPanel"
        Me.AdvancedPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.AdvancedPanel.Size = New System.Drawing.Size(634, 105)
        Me.AdvancedPanel.TabIndex = 2
        Me.AdvancedPanel.Visible = False
        '
        'HiddenCheckBox
        '
        Me.HiddenCheckBox.AutoSize = True
        Me.HiddenCheckBox.Location = New System.Drawing.Point(418, 80)
        Me.HiddenCheckBox.Name = "HiddenCheckBox"
        Me.HiddenCheckBox.Size = New System.Drawing.Size(173, 17)
        Me.HiddenCheckBox.TabIndex = 3
        Me.HiddenCheckBox.Tag = "chkUsarMailEnviar"
        Me.HiddenCheckBox.Text = "Utilizar este correo para enviar"
        Me.HiddenCheckBox.UseVisualStyleBackColor = True
        Me.HiddenCheckBox.Visible = False
        '
        'TlsCheckBox
        '
        Me.TlsCheckBox.AutoSize = True
        Me.TlsCheckBox.Location = New System.Drawing.Point(169, 80)
        Me.TlsCheckBox.Name = "TlsCheckBox"
        Me.TlsCheckBox.Size = New System.Drawing.Size(218, 17)
        Me.TlsCheckBox.TabIndex = 2
        Me.TlsCheckBox.Tag = "chkUsarResponder"
        Me.TlsCheckBox.Text = "Usar responder a &cuando envío correos"
        Me.TlsCheckBox.UseVisualStyleBackColor = True
        '
        'ServerTextBox
        '
        Me.ServerTextBox.Location = New System.Drawing.Point(169, 24)
        Me.ServerTextBox.Name = "ServerTextBox"
        Me.ServerTextBox.Size = New System.Drawing.Size(339, 20)
        Me.ServerTextBox.TabIndex = 0
        Me.ServerTextBox.Tag = "txtNombreRespuesta"
        '
        'ServerLabel
        '
        Me.ServerLabel.Location = New System.Drawing.Point(3, 27)
        Me.ServerLabel.Name = "ServerLabel"
        Me.ServerLabel.Size = New System.Drawing.Size(160, 15)
        Me.ServerLabel.TabIndex = 0
        Me.ServerLabel.Text = "lblNombreRespuesta"
        Me.ServerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PortLabel
        '
        Me.PortLabel.Location = New System.Drawing.Point(3, 53)
        Me.PortLabel.Name = "PortLabel"
        Me.PortLabel.Size = New System.Drawing.Size(160, 15)
        Me.PortLabel.TabIndex = 0
        Me.PortLabel.Text = "lblEmailRespuesta"
        Me.PortLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PortTextBox
        '
        Me.PortTextBox.Location = New System.Drawing.Point(169, 50)
        Me.PortTextBox.Name = "PortTextBox"
        Me.PortTextBox.Size = New System.Drawing.Size(89, 20)
        Me.PortTextBox.TabIndex = 1
        Me.PortTextBox.Tag = "txtEmailRespuesta"
        '
        'AdvancedTitle
        '
        Me.AdvancedTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.AdvancedTitle.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdvancedTitle.Location = New System.Drawing.Point(5, 5)
        Me.AdvancedTitle.Name = "AdvancedTitle"
        Me.AdvancedTitle.Size = New System.Drawing.Size(624, 16)
        Me.AdvancedTitle.TabIndex = 8
        Me.AdvancedTitle.Text = "lblTituloEntrada"
        '
        'CredentialsPanel
        '
        Me.CredentialsPanel.AutoSize = True
        Me.CredentialsPanel.Controls.Add(Me.UserTextBox)
        Me.CredentialsPanel.Controls.Add(Me.CredentialsTitle)
        Me.CredentialsPanel.Controls.Add(Me.PasswordTextBox)
        Me.CredentialsPanel.Controls.Add(Me.UserLabel)
        Me.CredentialsPanel.Controls.Add(Me.PasswordLabel)
        Me.CredentialsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CredentialsPanel.Location = New System.Drawing.Point(0, 111)
        Me.CredentialsPanel.Name = "CredentialsPanel"
        Me.CredentialsPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.CredentialsPanel.Size = New System.Drawing.Size(634, 78)
        Me.CredentialsPanel.TabIndex = 1
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(169, 24)
        Me.UserTextBox.Name = "UserTextBox"
        Me.UserTextBox.Size = New System.Drawing.Size(339, 20)
        Me.UserTextBox.TabIndex = 0
        Me.UserTextBox.Tag = "txtNombreMailSalida"
        '
        'CredentialsTitle
        '
        Me.CredentialsTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.CredentialsTitle.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CredentialsTitle.Location = New System.Drawing.Point(5, 5)
        Me.CredentialsTitle.Name = "CredentialsTitle"
        Me.CredentialsTitle.Size = New System.Drawing.Size(624, 16)
        Me.CredentialsTitle.TabIndex = 6
        Me.CredentialsTitle.Text = "lblTituloSalida"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(169, 50)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Size = New System.Drawing.Size(339, 20)
        Me.PasswordTextBox.TabIndex = 1
        Me.PasswordTextBox.Tag = "txtClaveMailSalida"
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'UserLabel
        '
        Me.UserLabel.Location = New System.Drawing.Point(3, 53)
        Me.UserLabel.Name = "UserLabel"
        Me.UserLabel.Size = New System.Drawing.Size(160, 15)
        Me.UserLabel.TabIndex = 0
        Me.UserLabel.Text = "lblClaveMailSalida"
        Me.UserLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(3, 27)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(160, 15)
        Me.PasswordLabel.TabIndex = 0
        Me.PasswordLabel.Text = "lblNombreMailSalida"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ServerPanel
        '
        Me.ServerPanel.AutoSize = True
        Me.ServerPanel.Controls.Add(Me.TestButton)
        Me.ServerPanel.Controls.Add(Me.EmailTextBox)
        Me.ServerPanel.Controls.Add(Me.SslCheckBox)
        Me.ServerPanel.Controls.Add(Me.NameLabel)
        Me.ServerPanel.Controls.Add(Me.AuthCheckBox)
        Me.ServerPanel.Controls.Add(Me.NameTextBox)
        Me.ServerPanel.Controls.Add(Me.EmailLabel)
        Me.ServerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ServerPanel.Location = New System.Drawing.Point(0, 0)
        Me.ServerPanel.Name = "ServerPanel"
        Me.ServerPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ServerPanel.Size = New System.Drawing.Size(634, 111)
        Me.ServerPanel.TabIndex = 0
        '
        'TestButton
        '
        Me.TestButton.Location = New System.Drawing.Point(401, 58)
        Me.TestButton.Name = "TestButton"
        Me.TestButton.Size = New System.Drawing.Size(213, 22)
        Me.TestButton.TabIndex = 6
        Me.TestButton.Text = "Enviar correo de prueba"
        Me.TestButton.UseVisualStyleBackColor = True
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Location = New System.Drawing.Point(169, 32)
        Me.EmailTextBox.Name = "EmailTextBox"
        Me.EmailTextBox.Size = New System.Drawing.Size(445, 20)
        Me.EmailTextBox.TabIndex = 1
        Me.EmailTextBox.Tag = "txtEmailCuenta"
        '
        'SslCheckBox
        '
        Me.SslCheckBox.AutoSize = True
        Me.SslCheckBox.Location = New System.Drawing.Point(169, 63)
        Me.SslCheckBox.Name = "SslCheckBox"
        Me.SslCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.SslCheckBox.TabIndex = 2
        Me.SslCheckBox.Tag = "chkUsarEnviar"
        Me.SslCheckBox.Text = "Utilizar para enviar"
        Me.SslCheckBox.UseVisualStyleBackColor = True
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(3, 9)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(160, 15)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "lblNombreCuenta"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AuthCheckBox
        '
        Me.AuthCheckBox.AutoSize = True
        Me.AuthCheckBox.Location = New System.Drawing.Point(169, 86)
        Me.AuthCheckBox.Name = "AuthCheckBox"
        Me.AuthCheckBox.Size = New System.Drawing.Size(186, 17)
        Me.AuthCheckBox.TabIndex = 3
        Me.AuthCheckBox.Tag = "chkUsarEnRespuestas"
        Me.AuthCheckBox.Text = "Usar en respuestas"
        Me.AuthCheckBox.UseVisualStyleBackColor = True
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(169, 6)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(232, 20)
        Me.NameTextBox.TabIndex = 0
        Me.NameTextBox.Tag = "txtNombreCuenta"
        '
        'EmailLabel
        '
        Me.EmailLabel.Location = New System.Drawing.Point(3, 35)
        Me.EmailLabel.Name = "EmailLabel"
        Me.EmailLabel.Size = New System.Drawing.Size(160, 15)
        Me.EmailLabel.TabIndex = 0
        Me.EmailLabel.Text = "lblEmailCuenta"
        Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(634, 25)
        Me.ToolBar.TabIndex = 3
        '
        'frmCuentaCorreo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(634, 522)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCuentaCorreo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.ToolBar, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.ScrollPanel.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.RadioPanel.ResumeLayout(False)
        Me.RadioPanel.PerformLayout()
        Me.AdvancedPanel.ResumeLayout(False)
        Me.AdvancedPanel.PerformLayout()
        Me.CredentialsPanel.ResumeLayout(False)
        Me.CredentialsPanel.PerformLayout()
        Me.ServerPanel.ResumeLayout(False)
        Me.ServerPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents ServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents TestButton As System.Windows.Forms.Button
    Friend WithEvents PortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PortLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents SslCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AuthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AdvancedPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TlsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ServerPanel As System.Windows.Forms.Panel
    Friend WithEvents PlainRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PlainLabel As System.Windows.Forms.Label
    Friend WithEvents HiddenRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecureRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CredentialsPanel As System.Windows.Forms.Panel
    Friend WithEvents CredentialsTitle As System.Windows.Forms.Label
    Friend WithEvents AdvancedTitle As System.Windows.Forms.Label
    Friend WithEvents ServerTitle As System.Windows.Forms.Label
    Friend WithEvents HiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RadioPanel As System.Windows.Forms.Panel
End Class
