<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoDocumentacion
    Inherits frmDatos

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
        Me.pnlControles = New System.Windows.Forms.Panel()
        Me.pnlFicha = New System.Windows.Forms.Panel()
        Me.btnReferenciaAnadir = New System.Windows.Forms.Button()
        Me.lvReferencias = New System.Windows.Forms.ListView()
        Me.chTitulo = New System.Windows.Forms.ColumnHeader()
        Me.btnReferencia = New System.Windows.Forms.Button()
        Me.lblPropiedades = New System.Windows.Forms.Label()
        Me.btnNumero = New System.Windows.Forms.Button()
        Me.chbTitulacion = New System.Windows.Forms.CheckBox()
        Me.chbTematico = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDefinicion = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRazonSocial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAbreviatura = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbsFicha = New System.Windows.Forms.ToolStrip()
        Me.pnlControles.SuspendLayout()
        Me.pnlFicha.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlControles
        '
        Me.pnlControles.BackColor = System.Drawing.SystemColors.Control
        Me.pnlControles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlControles.Controls.Add(Me.pnlFicha)
        Me.pnlControles.Location = New System.Drawing.Point(204, 48)
        Me.pnlControles.Name = StringResolver.Decode(-2072616424)
        Me.pnlControles.Size = New System.Drawing.Size(587, 318)
        Me.pnlControles.TabIndex = 0
        '
        'pnlFicha
        '
        Me.pnlFicha.AutoScroll = True
        Me.pnlFicha.BackColor = System.Drawing.SystemColors.Window
        Me.pnlFicha.Controls.Add(Me.btnReferenciaAnadir)
        Me.pnlFicha.Controls.Add(Me.lvReferencias)
        Me.pnlFicha.Controls.Add(Me.btnReferencia)
        Me.pnlFicha.Controls.Add(Me.lblPropiedades)
        Me.pnlFicha.Controls.Add(Me.btnNumero)
        Me.pnlFicha.Controls.Add(Me.chbTitulacion)
        Me.pnlFicha.Controls.Add(Me.chbTematico)
        Me.pnlFicha.Controls.Add(Me.Label1)
        Me.pnlFicha.Controls.Add(Me.txtDefinicion)
        Me.pnlFicha.Controls.Add(Me.Label5)
        Me.pnlFicha.Controls.Add(Me.txtNumero)
        Me.pnlFicha.Controls.Add(Me.Label4)
        Me.pnlFicha.Controls.Add(Me.txtRazonSocial)
        Me.pnlFicha.Controls.Add(Me.Label3)
        Me.pnlFicha.Controls.Add(Me.txtAbreviatura)
        Me.pnlFicha.Controls.Add(Me.Label2)
        Me.pnlFicha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFicha.Location = New System.Drawing.Point(0, 0)
        Me.pnlFicha.Name = "pnlFicha"
        Me.pnlFicha.Size = New System.Drawing.Size(585, 316)
        Me.pnlFicha.TabIndex = 0
        '
        'btnReferenciaAnadir
        '
        Me.btnReferenciaAnadir.BackColor = System.Drawing.SystemColors.Control
        Me.btnReferenciaAnadir.Location = New System.Drawing.Point(514, 172)
        Me.btnReferenciaAnadir.Name = "btnReferenciaAnadir"
        Me.btnReferenciaAnadir.Size = New System.Drawing.Size(27, 23)
        Me.btnReferenciaAnadir.TabIndex = 8
        Me.btnReferenciaAnadir.UseVisualStyleBackColor = False
        '
        'lvReferencias
        '
        Me.lvReferencias.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chTitulo})
        Me.lvReferencias.FullRowSelect = True
        Me.lvReferencias.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvReferencias.HideSelection = False
        Me.lvReferencias.Location = New System.Drawing.Point(169, 172)
        Me.lvReferencias.MultiSelect = False
        Me.lvReferencias.Name = "lvReferencias"
        Me.lvReferencias.Size = New System.Drawing.Size(339, 96)
        Me.lvReferencias.TabIndex = 7
        Me.lvReferencias.UseCompatibleStateImageBehavior = False
        Me.lvReferencias.View = System.Windows.Forms.View.Details
        '
        'chTitulo
        '
        Me.chTitulo.Width = 300
        '
        'btnReferencia
        '
        Me.btnReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.btnReferencia.Location = New System.Drawing.Point(514, 194)
        Me.btnReferencia.Name = "btnReferencia"
        Me.btnReferencia.Size = New System.Drawing.Size(27, 23)
        Me.btnReferencia.TabIndex = 9
        Me.btnReferencia.UseVisualStyleBackColor = False
        '
        'lblPropiedades
        '
        Me.lblPropiedades.Location = New System.Drawing.Point(3, 172)
        Me.lblPropiedades.Name = "lblPropiedades"
        Me.lblPropiedades.Size = New System.Drawing.Size(160, 67)
        Me.lblPropiedades.TabIndex = 8
        Me.lblPropiedades.Text = "Referencia principal en listados e informes"
        Me.lblPropiedades.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnNumero
        '
        Me.btnNumero.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnNumero.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNumero.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNumero.Location = New System.Drawing.Point(514, 136)
        Me.btnNumero.Name = "btnNumero"
        Me.btnNumero.Size = New System.Drawing.Size(21, 20)
        Me.btnNumero.TabIndex = 6
        Me.btnNumero.TabStop = False
        Me.btnNumero.Text = "...."
        Me.btnNumero.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNumero.UseVisualStyleBackColor = False
        Me.btnNumero.Visible = False
        '
        'chbTitulacion
        '
        Me.chbTitulacion.AutoSize = True
        Me.chbTitulacion.Location = New System.Drawing.Point(169, 61)
        Me.chbTitulacion.Name = "chbTitulacion"
        Me.chbTitulacion.Size = New System.Drawing.Size(131, 17)
        Me.chbTitulacion.TabIndex = 2
        Me.chbTitulacion.Tag = "AdministrativoSS"
        Me.chbTitulacion.Text = "Titulación académica"
        Me.chbTitulacion.UseVisualStyleBackColor = True
        '
        'chbTematico
        '
        Me.chbTematico.AutoSize = True
        Me.chbTematico.Location = New System.Drawing.Point(169, 38)
        Me.chbTematico.Name = "chbTematico"
        Me.chbTematico.Size = New System.Drawing.Size(78, 17)
        Me.chbTematico.TabIndex = 1
        Me.chbTematico.Tag = "TematicoS"
        Me.chbTematico.Text = "Temático"
        Me.chbTematico.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(235, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 39)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Título a nivel nacional o internacional"
        '
        'txtDefinicion
        '
        Me.txtDefinicion.Location = New System.Drawing.Point(169, 110)
        Me.txtDefinicion.MaxLength = 255
        Me.txtDefinicion.Name = "txtDefinicion"
        Me.txtDefinicion.Size = New System.Drawing.Size(60, 20)
        Me.txtDefinicion.TabIndex = 4
        Me.txtDefinicion.Tag = "DefinicionS"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Definición"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(169, 84)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(60, 20)
        Me.txtNumero.TabIndex = 3
        Me.txtNumero.Tag = "NumeroI"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Número"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtRazonSocial
        '
        Me.txtRazonSocial.Location = New System.Drawing.Point(169, 136)
        Me.txtRazonSocial.Name = "txtRazonSocial"
        Me.txtRazonSocial.Size = New System.Drawing.Size(339, 20)
        Me.txtRazonSocial.TabIndex = 5
        Me.txtRazonSocial.Tag = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 45)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Título en el idioma que aparece en el BOE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAbreviatura
        '
        Me.txtAbreviatura.Location = New System.Drawing.Point(169, 12)
        Me.txtAbreviatura.Name = "txtAbreviatura"
        Me.txtAbreviatura.Size = New System.Drawing.Size(339, 20)
        Me.txtAbreviatura.TabIndex = 0
        Me.txtAbreviatura.Tag = "AbreviaturaS"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Abreviatura"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbsFicha
        '
        Me.tbsFicha.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tbsFicha.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbsFicha.Location = New System.Drawing.Point(0, 27)
        Me.tbsFicha.Name = "tbsFicha"
        Me.tbsFicha.ShowItemToolTips = False
        Me.tbsFicha.Size = New System.Drawing.Size(777, 25)
        Me.tbsFicha.TabIndex = 4
        '
        'frmTipoDocumentacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(777, 393)
        Me.Controls.Add(Me.tbsFicha)
        Me.Controls.Add(Me.pnlControles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTipoDocumentacion"
        Me.Controls.SetChildIndex(Me.pnlControles, 0)
        Me.Controls.SetChildIndex(Me.tbsFicha, 0)
        Me.pnlControles.ResumeLayout(False)
        Me.pnlFicha.ResumeLayout(False)
        Me.pnlFicha.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlControles As System.Windows.Forms.Panel
    Friend WithEvents pnlFicha As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAbreviatura As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRazonSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chbTematico As System.Windows.Forms.CheckBox
    Friend WithEvents chbTitulacion As System.Windows.Forms.CheckBox
    Friend WithEvents tbsFicha As System.Windows.Forms.ToolStrip
    Friend WithEvents txtDefinicion As System.Windows.Forms.TextBox
    Friend WithEvents lblPropiedades As System.Windows.Forms.Label
    Friend WithEvents btnNumero As System.Windows.Forms.Button
    Friend WithEvents btnReferenciaAnadir As System.Windows.Forms.Button
    Friend WithEvents lvReferencias As System.Windows.Forms.ListView
    Friend WithEvents chTitulo As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnReferencia As System.Windows.Forms.Button
End Class
