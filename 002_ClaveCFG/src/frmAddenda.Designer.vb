<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddenda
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
        Me.Toolbar = New System.Windows.Forms.ToolStrip()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ScrollPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.NotesBox = New System.Windows.Forms.TextBox()
        Me.ExtraBox = New System.Windows.Forms.TextBox()
        Me.SecondBox = New System.Windows.Forms.TextBox()
        Me.FirstBox = New System.Windows.Forms.TextBox()
        Me.ItemList = New System.Windows.Forms.ListBox()
        Me.HiddenLabel = New System.Windows.Forms.Label()
        Me.CustomerCode = New DrataLor.ocxCodigoCliente()
        Me.ContactLabel = New System.Windows.Forms.Label()
        Me.CustomerLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.AttachmentLabel = New System.Windows.Forms.Label()
        Me.HiddenBox = New System.Windows.Forms.TextBox()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.MainPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Toolbar
        '
        Me.Toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Location = New System.Drawing.Point(0, 27)
        Me.Toolbar.Name = "tbrTools"
        Me.Toolbar.ShowItemToolTips = False
        Me.Toolbar.Size = New System.Drawing.Size(1043, 25)
        Me.Toolbar.TabIndex = 111
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ScrollPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 52)
        Me.MainPanel.Name = StringResolver.Decode(-2072616424)
        Me.MainPanel.Size = New System.Drawing.Size(1043, 434)
        Me.MainPanel.TabIndex = 110
        '
        'ScrollPanel
        '
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ScrollPanel.Controls.Add(Me.HeaderPanel)
        Me.ScrollPanel.Controls.Add(Me.FooterPanel)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollPanel.Name = "pnlDatos"
        Me.ScrollPanel.Size = New System.Drawing.Size(1041, 432)
        Me.ScrollPanel.TabIndex = 0
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.Controls.Add(Me.NotesLabel)
        Me.HeaderPanel.Controls.Add(Me.NotesBox)
        Me.HeaderPanel.Controls.Add(Me.ExtraBox)
        Me.HeaderPanel.Controls.Add(Me.SecondBox)
        Me.HeaderPanel.Controls.Add(Me.FirstBox)
        Me.HeaderPanel.Controls.Add(Me.ItemList)
        Me.HeaderPanel.Controls.Add(Me.HiddenLabel)
        Me.HeaderPanel.Controls.Add(Me.CustomerCode)
        Me.HeaderPanel.Controls.Add(Me.ContactLabel)
        Me.HeaderPanel.Controls.Add(Me.CustomerLabel)
        Me.HeaderPanel.Controls.Add(Me.NameLabel)
        Me.HeaderPanel.Controls.Add(Me.AttachmentLabel)
        Me.HeaderPanel.Controls.Add(Me.HiddenBox)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "pnlDatosScroll"
        Me.HeaderPanel.Size = New System.Drawing.Size(1024, 546)
        Me.HeaderPanel.TabIndex = 1
        '
        'NotesLabel
        '
        Me.NotesLabel.Location = New System.Drawing.Point(7, 92)
        Me.NotesLabel.Name = "lblExplicacion"
        Me.NotesLabel.Size = New System.Drawing.Size(160, 15)
        Me.NotesLabel.TabIndex = 0
        Me.NotesLabel.Text = "Explicación"
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesBox
        '
        Me.NotesBox.Location = New System.Drawing.Point(173, 89)
        Me.NotesBox.Multiline = True
        Me.NotesBox.Name = "txtConfiguracion"
        Me.NotesBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesBox.Size = New System.Drawing.Size(490, 250)
        Me.NotesBox.TabIndex = 4
        Me.NotesBox.Tag = ""
        '
        'ExtraBox
        '
        Me.ExtraBox.Location = New System.Drawing.Point(173, 89)
        Me.ExtraBox.Name = "txtExplicacion"
        Me.ExtraBox.Size = New System.Drawing.Size(150, 20)
        Me.ExtraBox.TabIndex = 3
        Me.ExtraBox.Visible = False
        '
        'SecondBox
        '
        Me.SecondBox.Location = New System.Drawing.Point(173, 63)
        Me.SecondBox.Name = "txtDescripcion"
        Me.SecondBox.Size = New System.Drawing.Size(490, 20)
        Me.SecondBox.TabIndex = 2
        '
        'FirstBox
        '
        Me.FirstBox.Location = New System.Drawing.Point(173, 37)
        Me.FirstBox.Name = "txtEstiloRef"
        Me.FirstBox.Size = New System.Drawing.Size(490, 20)
        Me.FirstBox.TabIndex = 1
        '
        'ItemList
        '
        Me.ItemList.FormattingEnabled = True
        Me.ItemList.Location = New System.Drawing.Point(673, 37)
        Me.ItemList.Name = "lstControlDinamico"
        Me.ItemList.Size = New System.Drawing.Size(382, 121)
        Me.ItemList.TabIndex = 3
        Me.ItemList.TabStop = False
        '
        'HiddenLabel
        '
        Me.HiddenLabel.Location = New System.Drawing.Point(7, 92)
        Me.HiddenLabel.Name = "lblPalabra"
        Me.HiddenLabel.Size = New System.Drawing.Size(160, 15)
        Me.HiddenLabel.TabIndex = 0
        Me.HiddenLabel.Text = "Palabra Fija"
        Me.HiddenLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.HiddenLabel.Visible = False
        '
        'CustomerCode
        '
        Me.CustomerCode.BackColor = System.Drawing.Color.Transparent
        Me.CustomerCode.IndiceCliente = CType(0, Long)
        Me.CustomerCode.IndiceDireccion = CType(0, Long)
        Me.CustomerCode.Location = New System.Drawing.Point(173, 11)
        Me.CustomerCode.MostrarDireccion = False
        Me.CustomerCode.Name = "controlCliente"
        Me.CustomerCode.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCode.TabIndex = 0
        '
        'ContactLabel
        '
        Me.ContactLabel.Location = New System.Drawing.Point(7, 66)
        Me.ContactLabel.Name = "lblDescripcion"
        Me.ContactLabel.Size = New System.Drawing.Size(160, 15)
        Me.ContactLabel.TabIndex = 0
        Me.ContactLabel.Text = "Direccion"
        Me.ContactLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CustomerLabel
        '
        Me.CustomerLabel.Location = New System.Drawing.Point(7, 13)
        Me.CustomerLabel.Name = "lblNombre"
        Me.CustomerLabel.Size = New System.Drawing.Size(160, 15)
        Me.CustomerLabel.TabIndex = 0
        Me.CustomerLabel.Text = "Cliente"
        Me.CustomerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(7, 40)
        Me.NameLabel.Name = "lblPalabraLista"
        Me.NameLabel.Size = New System.Drawing.Size(160, 15)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "Estilo de Referencia"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AttachmentLabel
        '
        Me.AttachmentLabel.Location = New System.Drawing.Point(3, 422)
        Me.AttachmentLabel.Name = "lblBase"
        Me.AttachmentLabel.Size = New System.Drawing.Size(160, 15)
        Me.AttachmentLabel.TabIndex = 0
        Me.AttachmentLabel.Text = "Notas"
        Me.AttachmentLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.AttachmentLabel.Visible = False
        '
        'HiddenBox
        '
        Me.HiddenBox.Location = New System.Drawing.Point(173, 422)
        Me.HiddenBox.MaxLength = 255
        Me.HiddenBox.Multiline = True
        Me.HiddenBox.Name = "lblNotas"
        Me.HiddenBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HiddenBox.Size = New System.Drawing.Size(490, 121)
        Me.HiddenBox.TabIndex = 1
        Me.HiddenBox.Tag = "Null"
        Me.HiddenBox.UseSystemPasswordChar = True
        Me.HiddenBox.Visible = False
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel.Name = "pnlTrabajoGeneral"
        Me.FooterPanel.Size = New System.Drawing.Size(1024, 0)
        Me.FooterPanel.TabIndex = 0
        Me.FooterPanel.Tag = ""
        '
        'frmAddenda
        '
        Me.ClientSize = New System.Drawing.Size(1043, 486)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.Toolbar)
        Me.Name = "frmAddenda"
        Me.Controls.SetChildIndex(Me.Toolbar, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.ScrollPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents AttachmentLabel As System.Windows.Forms.Label
    Friend WithEvents HiddenBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerCode As DrataLor.ocxCodigoCliente
    Friend WithEvents ItemList As System.Windows.Forms.ListBox
    Friend WithEvents ExtraBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstBox As System.Windows.Forms.TextBox
    Friend WithEvents HiddenLabel As System.Windows.Forms.Label
    Friend WithEvents ContactLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
End Class
