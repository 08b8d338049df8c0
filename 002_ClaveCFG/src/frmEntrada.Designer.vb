<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntrada
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CancelLoginButton As System.Windows.Forms.Button
    Friend WithEvents AcceptLoginButton As System.Windows.Forms.Button
    Friend WithEvents ConnectionLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LoginPanel As System.Windows.Forms.Panel
    Friend WithEvents ProgressPanel As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressMessageLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntrada))
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.UserTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.CancelLoginButton = New System.Windows.Forms.Button()
        Me.AcceptLoginButton = New System.Windows.Forms.Button()
        Me.ConnectionLabel = New System.Windows.Forms.Label()
        Me.ConnectionsComboBox = New System.Windows.Forms.ComboBox()
        Me.LoginPanel = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.ProgressPanel = New System.Windows.Forms.Panel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.ProgressMessageLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.LoginPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProgressPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'UserLabel
        '
        Me.UserLabel.Location = New System.Drawing.Point(103, 23)
        Me.UserLabel.Name = "UserLabel"
        Me.UserLabel.Size = New System.Drawing.Size(100, 13)
        Me.UserLabel.TabIndex = 0
        Me.UserLabel.Text = "Usuario"
        Me.UserLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(209, 20)
        Me.UserTextBox.Name = "UserTextBox"
        Me.UserTextBox.Size = New System.Drawing.Size(208, 20)
        Me.UserTextBox.TabIndex = 0
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(106, 49)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(97, 13)
        Me.PasswordLabel.TabIndex = 0
        Me.PasswordLabel.Text = "Contraseña"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(209, 46)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Size = New System.Drawing.Size(208, 20)
        Me.PasswordTextBox.TabIndex = 1
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'CancelLoginButton
        '
        Me.CancelLoginButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelLoginButton.Location = New System.Drawing.Point(290, 98)
        Me.CancelLoginButton.Name = "CancelLoginButton"
        Me.CancelLoginButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelLoginButton.TabIndex = 4
        Me.CancelLoginButton.Text = "Cancelar"
        Me.CancelLoginButton.UseVisualStyleBackColor = True
        '
        'AcceptLoginButton
        '
        Me.AcceptLoginButton.Location = New System.Drawing.Point(209, 98)
        Me.AcceptLoginButton.Name = "AcceptLoginButton"
        Me.AcceptLoginButton.Size = New System.Drawing.Size(75, 23)
        Me.AcceptLoginButton.TabIndex = 3
        Me.AcceptLoginButton.Text = "Entrar"
        Me.AcceptLoginButton.UseVisualStyleBackColor = True
        '
        'ConnectionLabel
        '
        Me.ConnectionLabel.Location = New System.Drawing.Point(106, 75)
        Me.ConnectionLabel.Name = "ConnectionLabel"
        Me.ConnectionLabel.Size = New System.Drawing.Size(97, 13)
        Me.ConnectionLabel.TabIndex = 0
        Me.ConnectionLabel.Text = "Conector"
        Me.ConnectionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ConnectionsComboBox
        '
        Me.ConnectionsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConnectionsComboBox.FormattingEnabled = True
        Me.ConnectionsComboBox.Location = New System.Drawing.Point(209, 71)
        Me.ConnectionsComboBox.Name = "ConnectionsComboBox"
        Me.ConnectionsComboBox.Size = New System.Drawing.Size(252, 21)
        Me.ConnectionsComboBox.TabIndex = 2
        '
        'LoginPanel
        '
        Me.LoginPanel.Controls.Add(Me.LogoPictureBox)
        Me.LoginPanel.Controls.Add(Me.ConnectionsComboBox)
        Me.LoginPanel.Controls.Add(Me.AcceptLoginButton)
        Me.LoginPanel.Controls.Add(Me.UserLabel)
        Me.LoginPanel.Controls.Add(Me.CancelLoginButton)
        Me.LoginPanel.Controls.Add(Me.UserTextBox)
        Me.LoginPanel.Controls.Add(Me.ConnectionLabel)
        Me.LoginPanel.Controls.Add(Me.PasswordLabel)
        Me.LoginPanel.Controls.Add(Me.PasswordTextBox)
        Me.LoginPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LoginPanel.Location = New System.Drawing.Point(0, 0)
        Me.LoginPanel.Name = "LoginPanel"
        Me.LoginPanel.Size = New System.Drawing.Size(495, 151)
        Me.LoginPanel.TabIndex = 0
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackgroundImage = CType(resources.GetObject("pbLogo.BackgroundImage"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(30, 12)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(90, 120)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 7
        Me.LogoPictureBox.TabStop = False
        '
        'ProgressPanel
        '
        Me.ProgressPanel.Controls.Add(Me.ProgressBar)
        Me.ProgressPanel.Controls.Add(Me.ProgressMessageLabel)
        Me.ProgressPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressPanel.Location = New System.Drawing.Point(0, 0)
        Me.ProgressPanel.Name = "ProgressPanel"
        Me.ProgressPanel.Padding = New System.Windows.Forms.Padding(30)
        Me.ProgressPanel.Size = New System.Drawing.Size(495, 151)
        Me.ProgressPanel.TabIndex = 1
        '
        'ProgressBar
        '
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar.Location = New System.Drawing.Point(30, 58)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(435, 21)
        Me.ProgressBar.Step = 1
        Me.ProgressBar.TabIndex = 0
        '
        'ProgressMessageLabel
        '
        Me.ProgressMessageLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressMessageLabel.Location = New System.Drawing.Point(30, 30)
        Me.ProgressMessageLabel.Name = "ProgressMessageLabel"
        Me.ProgressMessageLabel.Size = New System.Drawing.Size(435, 28)
        Me.ProgressMessageLabel.TabIndex = 1
        Me.ProgressMessageLabel.Text = "Descargando la última versión."
        Me.ProgressMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionLabel
        '
        Me.VersionLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.VersionLabel.Location = New System.Drawing.Point(0, 138)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(495, 13)
        Me.VersionLabel.TabIndex = 6
        Me.VersionLabel.Text = "Versión"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.VersionLabel.Visible = False
        '
        'frmEntrada
        '
        Me.AcceptButton = Me.AcceptLoginButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.CancelLoginButton
        Me.ClientSize = New System.Drawing.Size(495, 151)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.LoginPanel)
        Me.Controls.Add(Me.ProgressPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntrada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurador"
        Me.LoginPanel.ResumeLayout(False)
        Me.LoginPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProgressPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
