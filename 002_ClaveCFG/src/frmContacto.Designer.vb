<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContacto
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
        Me.ScrollHost = New System.Windows.Forms.Panel
        Me.FieldsPanel = New System.Windows.Forms.Panel
        Me.PermitMailCheck = New System.Windows.Forms.CheckBox
        Me.PermitCallCheck = New System.Windows.Forms.CheckBox
        Me.PermitSmsCheck = New System.Windows.Forms.CheckBox
        Me.PermitVisitCheck = New System.Windows.Forms.CheckBox
        Me.PermitPostCheck = New System.Windows.Forms.CheckBox
        Me.PermitFaxCheck = New System.Windows.Forms.CheckBox
        Me.PaymentCombo = New System.Windows.Forms.ComboBox
        Me.DocTypeCombo = New System.Windows.Forms.ComboBox
        Me.StateCombo = New System.Windows.Forms.ComboBox
        Me.CurrencyCombo = New System.Windows.Forms.ComboBox
        Me.CityCombo = New System.Windows.Forms.ComboBox
        Me.NotesBox = New System.Windows.Forms.TextBox
        Me.PrimaryCombo = New System.Windows.Forms.ComboBox
        Me.EmailBox = New System.Windows.Forms.TextBox
        Me.PhoneBox = New System.Windows.Forms.TextBox
        Me.WarningLabel = New System.Windows.Forms.Label
        Me.AddressBox = New System.Windows.Forms.TextBox
        Me.SurnameBox = New System.Windows.Forms.TextBox
        Me.NotesLabel = New System.Windows.Forms.Label
        Me.EmailLabel = New System.Windows.Forms.Label
        Me.NameBox = New System.Windows.Forms.TextBox
        Me.PhoneLabel = New System.Windows.Forms.Label
        Me.AddressLabel = New System.Windows.Forms.Label
        Me.TitleBox = New System.Windows.Forms.TextBox
        Me.SurnameLabel = New System.Windows.Forms.Label
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.DetailPanel = New System.Windows.Forms.Panel
        Me.ItemsListView = New System.Windows.Forms.ListView
        Me.DescriptionColumn = New System.Windows.Forms.ColumnHeader
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.GroupLabel = New System.Windows.Forms.Label
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip
        Me.ScrollHost.SuspendLayout()
        Me.FieldsPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScrollHost
        '
        Me.ScrollHost.BackColor = System.Drawing.SystemColors.Control
        Me.ScrollHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ScrollHost.Controls.Add(Me.FieldsPanel)
        Me.ScrollHost.Location = New System.Drawing.Point(5, 83)
        Me.ScrollHost.Name = StringResolver.Decode(-2072616424)
        Me.ScrollHost.Size = New System.Drawing.Size(691, 249)
        Me.ScrollHost.TabIndex = 2
        '
        'FieldsPanel
        '
        Me.FieldsPanel.AutoScroll = True
        Me.FieldsPanel.BackColor = System.Drawing.SystemColors.Window
        Me.FieldsPanel.Controls.Add(Me.PermitMailCheck)
        Me.FieldsPanel.Controls.Add(Me.PermitCallCheck)
        Me.FieldsPanel.Controls.Add(Me.PermitSmsCheck)
        Me.FieldsPanel.Controls.Add(Me.PermitVisitCheck)
        Me.FieldsPanel.Controls.Add(Me.PermitPostCheck)
        Me.FieldsPanel.Controls.Add(Me.PermitFaxCheck)
        Me.FieldsPanel.Controls.Add(Me.PaymentCombo)
        Me.FieldsPanel.Controls.Add(Me.DocTypeCombo)
        Me.FieldsPanel.Controls.Add(Me.StateCombo)
        Me.FieldsPanel.Controls.Add(Me.CurrencyCombo)
        Me.FieldsPanel.Controls.Add(Me.CityCombo)
        Me.FieldsPanel.Controls.Add(Me.NotesBox)
        Me.FieldsPanel.Controls.Add(Me.PrimaryCombo)
        Me.FieldsPanel.Controls.Add(Me.EmailBox)
        Me.FieldsPanel.Controls.Add(Me.PhoneBox)
        Me.FieldsPanel.Controls.Add(Me.WarningLabel)
        Me.FieldsPanel.Controls.Add(Me.AddressBox)
        Me.FieldsPanel.Controls.Add(Me.SurnameBox)
        Me.FieldsPanel.Controls.Add(Me.NotesLabel)
        Me.FieldsPanel.Controls.Add(Me.EmailLabel)
        Me.FieldsPanel.Controls.Add(Me.NameBox)
        Me.FieldsPanel.Controls.Add(Me.PhoneLabel)
        Me.FieldsPanel.Controls.Add(Me.AddressLabel)
        Me.FieldsPanel.Controls.Add(Me.TitleBox)
        Me.FieldsPanel.Controls.Add(Me.SurnameLabel)
        Me.FieldsPanel.Controls.Add(Me.CodeLabel)
        Me.FieldsPanel.Controls.Add(Me.TitleLabel)
        Me.FieldsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldsPanel.Location = New System.Drawing.Point(0, 0)
        Me.FieldsPanel.Name = "pnlScroll"
        Me.FieldsPanel.Size = New System.Drawing.Size(689, 247)
        Me.FieldsPanel.TabIndex = 0
        '
        'PermitMailCheck
        '
        Me.PermitMailCheck.AutoSize = True
        Me.PermitMailCheck.Location = New System.Drawing.Point(569, 172)
        Me.PermitMailCheck.Name = "chkActivo"
        Me.PermitMailCheck.Size = New System.Drawing.Size(75, 17)
        Me.PermitMailCheck.TabIndex = 18
        Me.PermitMailCheck.Tag = "18"
        Me.PermitMailCheck.Text = "sActivo10"
        Me.PermitMailCheck.UseVisualStyleBackColor = True
        '
        'PermitCallCheck
        '
        Me.PermitCallCheck.AutoSize = True
        Me.PermitCallCheck.Location = New System.Drawing.Point(569, 144)
        Me.PermitCallCheck.Name = "chkComentarios"
        Me.PermitCallCheck.Size = New System.Drawing.Size(75, 17)
        Me.PermitCallCheck.TabIndex = 15
        Me.PermitCallCheck.Tag = "12"
        Me.PermitCallCheck.Text = "sActivo10"
        Me.PermitCallCheck.UseVisualStyleBackColor = True
        '
        'PermitSmsCheck
        '
        Me.PermitSmsCheck.AutoSize = True
        Me.PermitSmsCheck.Location = New System.Drawing.Point(569, 117)
        Me.PermitSmsCheck.Name = "chkTabla"
        Me.PermitSmsCheck.Size = New System.Drawing.Size(75, 17)
        Me.PermitSmsCheck.TabIndex = 12
        Me.PermitSmsCheck.Tag = "11"
        Me.PermitSmsCheck.Text = "sActivo10"
        Me.PermitSmsCheck.UseVisualStyleBackColor = True
        '
        'PermitVisitCheck
        '
        Me.PermitVisitCheck.AutoSize = True
        Me.PermitVisitCheck.Location = New System.Drawing.Point(569, 92)
        Me.PermitVisitCheck.Name = "chkCorreo"
        Me.PermitVisitCheck.Size = New System.Drawing.Size(75, 17)
        Me.PermitVisitCheck.TabIndex = 9
        Me.PermitVisitCheck.Tag = "10"
        Me.PermitVisitCheck.Text = "sActivo10"
        Me.PermitVisitCheck.UseVisualStyleBackColor = True
        '
        'PermitPostCheck
        '
        Me.PermitPostCheck.AutoSize = True
        Me.PermitPostCheck.Location = New System.Drawing.Point(569, 66)
        Me.PermitPostCheck.Name = "chkGauss"
        Me.PermitPostCheck.Size = New System.Drawing.Size(75, 17)
        Me.PermitPostCheck.TabIndex = 6
        Me.PermitPostCheck.Tag = "Dia"
        Me.PermitPostCheck.Text = "sActivo10"
        Me.PermitPostCheck.UseVisualStyleBackColor = True
        '
        'PermitFaxCheck
        '
        Me.PermitFaxCheck.AutoSize = True
        Me.PermitFaxCheck.Location = New System.Drawing.Point(569, 39)
        Me.PermitFaxCheck.Name = "chkDato"
        Me.PermitFaxCheck.Size = New System.Drawing.Size(75, 17)
        Me.PermitFaxCheck.TabIndex = 3
        Me.PermitFaxCheck.Tag = "6"
        Me.PermitFaxCheck.Text = "sActivo10"
        Me.PermitFaxCheck.UseVisualStyleBackColor = True
        '
        'PaymentCombo
        '
        Me.PaymentCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaymentCombo.FormattingEnabled = True
        Me.PaymentCombo.Location = New System.Drawing.Point(394, 170)
        Me.PaymentCombo.Name = "cboTab"
        Me.PaymentCombo.Size = New System.Drawing.Size(169, 21)
        Me.PaymentCombo.TabIndex = 17
        Me.PaymentCombo.Tag = "16"
        '
        'DocTypeCombo
        '
        Me.DocTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DocTypeCombo.FormattingEnabled = True
        Me.DocTypeCombo.Location = New System.Drawing.Point(394, 141)
        Me.DocTypeCombo.Name = "cboDato"
        Me.DocTypeCombo.Size = New System.Drawing.Size(169, 21)
        Me.DocTypeCombo.TabIndex = 14
        Me.DocTypeCombo.Tag = "13"
        '
        'StateCombo
        '
        Me.StateCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StateCombo.FormattingEnabled = True
        Me.StateCombo.Location = New System.Drawing.Point(394, 115)
        Me.StateCombo.Name = "cboGauss"
        Me.StateCombo.Size = New System.Drawing.Size(169, 21)
        Me.StateCombo.TabIndex = 11
        Me.StateCombo.Tag = "9"
        '
        'CurrencyCombo
        '
        Me.CurrencyCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CurrencyCombo.FormattingEnabled = True
        Me.CurrencyCombo.Location = New System.Drawing.Point(394, 89)
        Me.CurrencyCombo.Name = "cboCorreo"
        Me.CurrencyCombo.Size = New System.Drawing.Size(169, 21)
        Me.CurrencyCombo.TabIndex = 8
        Me.CurrencyCombo.Tag = "9"
        '
        'CityCombo
        '
        Me.CityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CityCombo.FormattingEnabled = True
        Me.CityCombo.Location = New System.Drawing.Point(394, 63)
        Me.CityCombo.Name = "cboTabla"
        Me.CityCombo.Size = New System.Drawing.Size(169, 21)
        Me.CityCombo.TabIndex = 5
        Me.CityCombo.Tag = "idiotipotabla"
        '
        'NotesBox
        '
        Me.NotesBox.Location = New System.Drawing.Point(169, 171)
        Me.NotesBox.Name = "txtRutaComentarios"
        Me.NotesBox.Size = New System.Drawing.Size(219, 20)
        Me.NotesBox.TabIndex = 16
        Me.NotesBox.Tag = "ruta7"
        '
        'PrimaryCombo
        '
        Me.PrimaryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrimaryCombo.FormattingEnabled = True
        Me.PrimaryCombo.Location = New System.Drawing.Point(394, 37)
        Me.PrimaryCombo.Name = "cboComentarios"
        Me.PrimaryCombo.Size = New System.Drawing.Size(169, 21)
        Me.PrimaryCombo.TabIndex = 2
        Me.PrimaryCombo.Tag = "otroidioma5"
        '
        'EmailBox
        '
        Me.EmailBox.Location = New System.Drawing.Point(169, 142)
        Me.EmailBox.Name = "txtNumero5"
        Me.EmailBox.Size = New System.Drawing.Size(219, 20)
        Me.EmailBox.TabIndex = 13
        Me.EmailBox.Tag = "numero5"
        '
        'PhoneBox
        '
        Me.PhoneBox.Location = New System.Drawing.Point(169, 116)
        Me.PhoneBox.Name = "txtNumero6"
        Me.PhoneBox.Size = New System.Drawing.Size(219, 20)
        Me.PhoneBox.TabIndex = 10
        Me.PhoneBox.Tag = "numero6"
        '
        'WarningLabel
        '
        Me.WarningLabel.Location = New System.Drawing.Point(166, 202)
        Me.WarningLabel.Name = "lblContacto16"
        Me.WarningLabel.Size = New System.Drawing.Size(353, 28)
        Me.WarningLabel.TabIndex = 0
        Me.WarningLabel.Tag = ""
        Me.WarningLabel.Text = "lblContacto16"
        '
        'AddressBox
        '
        Me.AddressBox.Location = New System.Drawing.Point(169, 90)
        Me.AddressBox.Name = "txtContacto16"
        Me.AddressBox.Size = New System.Drawing.Size(219, 20)
        Me.AddressBox.TabIndex = 7
        Me.AddressBox.Tag = "contacto16"
        '
        'SurnameBox
        '
        Me.SurnameBox.Location = New System.Drawing.Point(169, 64)
        Me.SurnameBox.Name = "txtSust16"
        Me.SurnameBox.Size = New System.Drawing.Size(219, 20)
        Me.SurnameBox.TabIndex = 4
        Me.SurnameBox.Tag = "sust16"
        '
        'NotesLabel
        '
        Me.NotesLabel.Location = New System.Drawing.Point(3, 174)
        Me.NotesLabel.Name = "lblContacto7"
        Me.NotesLabel.Size = New System.Drawing.Size(160, 15)
        Me.NotesLabel.TabIndex = 0
        Me.NotesLabel.Tag = ""
        Me.NotesLabel.Text = "lblContacto7"
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EmailLabel
        '
        Me.EmailLabel.Location = New System.Drawing.Point(3, 145)
        Me.EmailLabel.Name = "lblContacto8"
        Me.EmailLabel.Size = New System.Drawing.Size(160, 15)
        Me.EmailLabel.TabIndex = 0
        Me.EmailLabel.Tag = ""
        Me.EmailLabel.Text = "lblContacto8"
        Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(169, 38)
        Me.NameBox.Name = "txtRuta11"
        Me.NameBox.Size = New System.Drawing.Size(219, 20)
        Me.NameBox.TabIndex = 1
        Me.NameBox.Tag = "ruta11"
        '
        'PhoneLabel
        '
        Me.PhoneLabel.Location = New System.Drawing.Point(3, 119)
        Me.PhoneLabel.Name = "lblContacto15"
        Me.PhoneLabel.Size = New System.Drawing.Size(160, 15)
        Me.PhoneLabel.TabIndex = 0
        Me.PhoneLabel.Tag = ""
        Me.PhoneLabel.Text = "lblContacto15"
        Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AddressLabel
        '
        Me.AddressLabel.Location = New System.Drawing.Point(3, 93)
        Me.AddressLabel.Name = "lblContacto14"
        Me.AddressLabel.Size = New System.Drawing.Size(160, 15)
        Me.AddressLabel.TabIndex = 0
        Me.AddressLabel.Tag = ""
        Me.AddressLabel.Text = "lblContacto14"
        Me.AddressLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleBox
        '
        Me.TitleBox.Location = New System.Drawing.Point(169, 12)
        Me.TitleBox.Name = "txtNumero4"
        Me.TitleBox.Size = New System.Drawing.Size(383, 20)
        Me.TitleBox.TabIndex = 0
        Me.TitleBox.Tag = "numero4"
        '
        'SurnameLabel
        '
        Me.SurnameLabel.Location = New System.Drawing.Point(3, 67)
        Me.SurnameLabel.Name = "lblContacto11"
        Me.SurnameLabel.Size = New System.Drawing.Size(160, 15)
        Me.SurnameLabel.TabIndex = 0
        Me.SurnameLabel.Tag = ""
        Me.SurnameLabel.Text = "lblContacto11"
        Me.SurnameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(3, 41)
        Me.CodeLabel.Name = "lblContacto10"
        Me.CodeLabel.Size = New System.Drawing.Size(160, 15)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Tag = ""
        Me.CodeLabel.Text = "lblContacto10"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(3, 15)
        Me.TitleLabel.Name = "lblContacto9"
        Me.TitleLabel.Size = New System.Drawing.Size(160, 15)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Tag = ""
        Me.TitleLabel.Text = "lblContacto9"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailPanel
        '
        Me.DetailPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel.Controls.Add(Me.ItemsListView)
        Me.DetailPanel.Controls.Add(Me.RemoveButton)
        Me.DetailPanel.Controls.Add(Me.AddButton)
        Me.DetailPanel.Controls.Add(Me.GroupLabel)
        Me.DetailPanel.Location = New System.Drawing.Point(95, 219)
        Me.DetailPanel.Name = StringResolver.Decode(-2072617860)
        Me.DetailPanel.Size = New System.Drawing.Size(632, 224)
        Me.DetailPanel.TabIndex = 3
        '
        'ItemsListView
        '
        Me.ItemsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DescriptionColumn})
        Me.ItemsListView.FullRowSelect = True
        Me.ItemsListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ItemsListView.HideSelection = False
        Me.ItemsListView.Location = New System.Drawing.Point(169, 16)
        Me.ItemsListView.MultiSelect = False
        Me.ItemsListView.Name = "lstArchivos"
        Me.ItemsListView.Size = New System.Drawing.Size(339, 96)
        Me.ItemsListView.TabIndex = 0
        Me.ItemsListView.UseCompatibleStateImageBehavior = False
        Me.ItemsListView.View = System.Windows.Forms.View.Details
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.Width = 300
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Location = New System.Drawing.Point(514, 38)
        Me.RemoveButton.Name = "btnEliminarArchivo"
        Me.RemoveButton.Size = New System.Drawing.Size(27, 23)
        Me.RemoveButton.TabIndex = 2
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.Location = New System.Drawing.Point(514, 16)
        Me.AddButton.Name = "btnAgregarArchivo"
        Me.AddButton.Size = New System.Drawing.Size(27, 23)
        Me.AddButton.TabIndex = 1
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'GroupLabel
        '
        Me.GroupLabel.Location = New System.Drawing.Point(3, 16)
        Me.GroupLabel.Name = "lblContacto1"
        Me.GroupLabel.Size = New System.Drawing.Size(160, 67)
        Me.GroupLabel.TabIndex = 7
        Me.GroupLabel.Text = "lblContacto1"
        Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.MainToolStrip.Name = "tsrHerramientas"
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(724, 25)
        Me.MainToolStrip.TabIndex = 4
        '
        'frmContacto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(724, 323)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.ScrollHost)
        Me.Controls.Add(Me.DetailPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmContacto"
        Me.Controls.SetChildIndex(Me.DetailPanel, 0)
        Me.Controls.SetChildIndex(Me.ScrollHost, 0)
        Me.Controls.SetChildIndex(Me.MainToolStrip, 0)
        Me.ScrollHost.ResumeLayout(False)
        Me.FieldsPanel.ResumeLayout(False)
        Me.FieldsPanel.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ScrollHost As System.Windows.Forms.Panel
    Friend WithEvents FieldsPanel As System.Windows.Forms.Panel
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents PrimaryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents DocTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents StateCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CurrencyCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CityCombo As System.Windows.Forms.ComboBox
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents PhoneBox As System.Windows.Forms.TextBox
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents AddressBox As System.Windows.Forms.TextBox
    Friend WithEvents SurnameBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents SurnameLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentCombo As System.Windows.Forms.ComboBox
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Friend WithEvents ItemsListView As System.Windows.Forms.ListView
    Friend WithEvents DescriptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents PermitMailCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PermitCallCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PermitSmsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PermitVisitCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PermitPostCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PermitFaxCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
End Class
