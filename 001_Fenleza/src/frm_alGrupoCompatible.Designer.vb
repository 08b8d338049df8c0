<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alGrupoCompatible
    Inherits Fenleza.frm_bsProductoServicio

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlCampos = New System.Windows.Forms.Panel
        Me.pnlPadre = New System.Windows.Forms.Panel
        Me.fraPadre = New ProductLinesControl
        Me.pnlTitulo = New System.Windows.Forms.Panel
        Me.ocxCapacidadUtilizada = New DrataLor.ocxMostrarMoneda
        Me.chkGeneral = New System.Windows.Forms.CheckBox
        Me.txtReferencia = New System.Windows.Forms.TextBox
        Me.txtNota = New System.Windows.Forms.TextBox
        Me.lblNombreGrupo = New System.Windows.Forms.Label
        Me.lblNota = New System.Windows.Forms.Label
        Me.lblCompatibilidades = New System.Windows.Forms.Label
        Me.lblCapacidadUtilizada = New System.Windows.Forms.Label
        Me.lblReferencia = New System.Windows.Forms.Label
        Me.txtNombreGrupo = New System.Windows.Forms.TextBox
        Me.BsTitulo1 = New System.Windows.Forms.ToolStrip
        Me.lblNumero = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.pnlCampos.SuspendLayout()
        Me.pnlPadre.SuspendLayout()
        Me.pnlTitulo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnlCampos)
        Me.Panel1.Location = New System.Drawing.Point(57, 119)
        Me.Panel1.Name = StringDecoder.GetString(-943684543)
        Me.Panel1.Size = New System.Drawing.Size(652, 262)
        Me.Panel1.TabIndex = 10
        Me.Panel1.Visible = False
        '
        'pnlCampos
        '
        Me.pnlCampos.AutoScroll = True
        Me.pnlCampos.BackColor = System.Drawing.SystemColors.Window
        Me.pnlCampos.Controls.Add(Me.pnlPadre)
        Me.pnlCampos.Controls.Add(Me.pnlTitulo)
        Me.pnlCampos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCampos.Location = New System.Drawing.Point(0, 0)
        Me.pnlCampos.Name = StringDecoder.GetString(-943667909)
        Me.pnlCampos.Size = New System.Drawing.Size(650, 260)
        Me.pnlCampos.TabIndex = 0
        '
        'pnlPadre
        '
        Me.pnlPadre.Controls.Add(Me.fraPadre)
        Me.pnlPadre.Controls.Add(Me.lblNumero)
        Me.pnlPadre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPadre.Location = New System.Drawing.Point(0, 149)
        Me.pnlPadre.Name = StringDecoder.GetString(-943665169)
        Me.pnlPadre.Size = New System.Drawing.Size(650, 111)
        Me.pnlPadre.TabIndex = 31
        '
        'fraPadre
        '
        Me.fraPadre.BackColor = System.Drawing.Color.Transparent
        Me.fraPadre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraPadre.Location = New System.Drawing.Point(0, 21)
        Me.fraPadre.Name = StringDecoder.GetString(-943665168)
        Me.fraPadre.Padding = New System.Windows.Forms.Padding(10)
        Me.fraPadre.Size = New System.Drawing.Size(650, 90)
        Me.fraPadre.TabIndex = 0
        '
        'pnlTitulo
        '
        Me.pnlTitulo.AutoSize = True
        Me.pnlTitulo.Controls.Add(Me.ocxCapacidadUtilizada)
        Me.pnlTitulo.Controls.Add(Me.chkGeneral)
        Me.pnlTitulo.Controls.Add(Me.txtReferencia)
        Me.pnlTitulo.Controls.Add(Me.txtNota)
        Me.pnlTitulo.Controls.Add(Me.lblNombreGrupo)
        Me.pnlTitulo.Controls.Add(Me.lblNota)
        Me.pnlTitulo.Controls.Add(Me.lblCompatibilidades)
        Me.pnlTitulo.Controls.Add(Me.lblCapacidadUtilizada)
        Me.pnlTitulo.Controls.Add(Me.lblReferencia)
        Me.pnlTitulo.Controls.Add(Me.txtNombreGrupo)
        Me.pnlTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitulo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitulo.Name = StringDecoder.GetString(-943710906)
        Me.pnlTitulo.Size = New System.Drawing.Size(650, 149)
        Me.pnlTitulo.TabIndex = 4
        '
        'ocxCapacidadUtilizada
        '
        Me.ocxCapacidadUtilizada.AutoSize = True
        Me.ocxCapacidadUtilizada.BackColor = System.Drawing.SystemColors.Window
        Me.ocxCapacidadUtilizada.Location = New System.Drawing.Point(53, 97)
        Me.ocxCapacidadUtilizada.Name = StringDecoder.GetString(-943675926)
        Me.ocxCapacidadUtilizada.Size = New System.Drawing.Size(326, 20)
        Me.ocxCapacidadUtilizada.TabIndex = 9
        Me.ocxCapacidadUtilizada.Visible = False
        '
        'chkGeneral
        '
        Me.chkGeneral.AutoSize = True
        Me.chkGeneral.Location = New System.Drawing.Point(375, 11)
        Me.chkGeneral.Name = StringDecoder.GetString(-943665662)
        Me.chkGeneral.Size = New System.Drawing.Size(98, 17)
        Me.chkGeneral.TabIndex = 1
        Me.chkGeneral.TabStop = False
        Me.chkGeneral.Tag = StringDecoder.GetString(-943665620)
        Me.chkGeneral.Text = StringDecoder.GetString(-943665604)
        Me.chkGeneral.UseVisualStyleBackColor = True
        '
        'txtReferencia
        '
        Me.txtReferencia.Location = New System.Drawing.Point(169, 35)
        Me.txtReferencia.Name = StringDecoder.GetString(-943665597)
        Me.txtReferencia.Size = New System.Drawing.Size(482, 20)
        Me.txtReferencia.TabIndex = 2
        Me.txtReferencia.Tag = StringDecoder.GetString(-943665555)
        '
        'txtNota
        '
        Me.txtNota.AcceptsReturn = True
        Me.txtNota.Location = New System.Drawing.Point(169, 61)
        Me.txtNota.Multiline = True
        Me.txtNota.Name = StringDecoder.GetString(-943665539)
        Me.txtNota.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNota.Size = New System.Drawing.Size(482, 85)
        Me.txtNota.TabIndex = 3
        Me.txtNota.Tag = StringDecoder.GetString(-943665509)
        '
        'lblNombreGrupo
        '
        Me.lblNombreGrupo.Location = New System.Drawing.Point(3, 12)
        Me.lblNombreGrupo.Name = StringDecoder.GetString(-943669574)
        Me.lblNombreGrupo.Size = New System.Drawing.Size(160, 15)
        Me.lblNombreGrupo.TabIndex = 0
        Me.lblNombreGrupo.Text = StringDecoder.GetString(-943665493)
        Me.lblNombreGrupo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNota
        '
        Me.lblNota.Location = New System.Drawing.Point(3, 64)
        Me.lblNota.Name = StringDecoder.GetString(-943665485)
        Me.lblNota.Size = New System.Drawing.Size(160, 15)
        Me.lblNota.TabIndex = 0
        Me.lblNota.Text = StringDecoder.GetString(-943681084)
        Me.lblNota.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompatibilidades
        '
        Me.lblCompatibilidades.Location = New System.Drawing.Point(503, 11)
        Me.lblCompatibilidades.Name = StringDecoder.GetString(-943665470)
        Me.lblCompatibilidades.Size = New System.Drawing.Size(160, 15)
        Me.lblCompatibilidades.TabIndex = 0
        Me.lblCompatibilidades.Text = StringDecoder.GetString(-943665452)
        Me.lblCompatibilidades.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCapacidadUtilizada
        '
        Me.lblCapacidadUtilizada.AutoSize = True
        Me.lblCapacidadUtilizada.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCapacidadUtilizada.Location = New System.Drawing.Point(669, 11)
        Me.lblCapacidadUtilizada.Name = StringDecoder.GetString(-943665416)
        Me.lblCapacidadUtilizada.Size = New System.Drawing.Size(75, 13)
        Me.lblCapacidadUtilizada.TabIndex = 0
        Me.lblCapacidadUtilizada.Tag = StringDecoder.GetString(-943666931)
        Me.lblCapacidadUtilizada.Text = StringDecoder.GetString(-943666915)
        Me.lblCapacidadUtilizada.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblReferencia
        '
        Me.lblReferencia.Location = New System.Drawing.Point(3, 38)
        Me.lblReferencia.Name = StringDecoder.GetString(-943669505)
        Me.lblReferencia.Size = New System.Drawing.Size(160, 15)
        Me.lblReferencia.TabIndex = 0
        Me.lblReferencia.Text = StringDecoder.GetString(-943706398)
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNombreGrupo
        '
        Me.txtNombreGrupo.Location = New System.Drawing.Point(169, 9)
        Me.txtNombreGrupo.Name = StringDecoder.GetString(-943669537)
        Me.txtNombreGrupo.Size = New System.Drawing.Size(200, 20)
        Me.txtNombreGrupo.TabIndex = 0
        Me.txtNombreGrupo.Tag = StringDecoder.GetString(-943666900)
        '
        'BsTitulo1
        '
        Me.BsTitulo1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.BsTitulo1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BsTitulo1.Location = New System.Drawing.Point(0, 13)
        Me.BsTitulo1.Name = StringDecoder.GetString(-943681590)
        Me.BsTitulo1.ShowItemToolTips = False
        Me.BsTitulo1.Size = New System.Drawing.Size(798, 25)
        Me.BsTitulo1.TabIndex = 30
        '
        'lblNumero
        '
        Me.lblNumero.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNumero.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumero.Location = New System.Drawing.Point(0, 0)
        Me.lblNumero.Name = StringDecoder.GetString(-943666884)
        Me.lblNumero.Size = New System.Drawing.Size(650, 21)
        Me.lblNumero.TabIndex = 6
        Me.lblNumero.Text = StringDecoder.GetString(-943667795)
        Me.lblNumero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_alGrupoCompatible
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.BsTitulo1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = StringDecoder.GetString(-943669297)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.BsTitulo1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.pnlCampos.ResumeLayout(False)
        Me.pnlCampos.PerformLayout()
        Me.pnlPadre.ResumeLayout(False)
        Me.pnlTitulo.ResumeLayout(False)
        Me.pnlTitulo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlCampos As System.Windows.Forms.Panel
    Friend WithEvents chkGeneral As System.Windows.Forms.CheckBox
    Friend WithEvents txtNota As System.Windows.Forms.TextBox
    Friend WithEvents lblNota As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As System.Windows.Forms.TextBox
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents txtNombreGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lblCapacidadUtilizada As System.Windows.Forms.Label
    Friend WithEvents lblCompatibilidades As System.Windows.Forms.Label
    Friend WithEvents lblNombreGrupo As System.Windows.Forms.Label
    Friend WithEvents BsTitulo1 As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlPadre As System.Windows.Forms.Panel
    Friend WithEvents fraPadre As ProductLinesControl
    Friend WithEvents pnlTitulo As System.Windows.Forms.Panel
    Friend WithEvents ocxCapacidadUtilizada As DrataLor.ocxMostrarMoneda
    Friend WithEvents lblNumero As System.Windows.Forms.Label
End Class
