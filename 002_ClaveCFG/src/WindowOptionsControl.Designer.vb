<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WindowOptionsControl
    Inherits UserControl

    Private components As System.ComponentModel.IContainer

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnaAreas = New System.Windows.Forms.Panel
        Me.chkFirmaElectronica = New System.Windows.Forms.CheckBox
        Me.chkCteConv = New System.Windows.Forms.CheckBox
        Me.cmdConceptoGastoEliminar = New System.Windows.Forms.Button
        Me.lblConceptoGasto = New System.Windows.Forms.Label
        Me.txtConceptoGasto = New System.Windows.Forms.TextBox
        Me.lblNombre = New System.Windows.Forms.Label
        Me.lblTitulo = New System.Windows.Forms.Label
        Me.pnaEMC = New System.Windows.Forms.Panel
        Me.chkPrefactura = New System.Windows.Forms.CheckBox
        Me.cmdConceptoGasto = New System.Windows.Forms.Button
        Me.lblCtePrefact = New System.Windows.Forms.Label
        Me.txtCtePrefact = New System.Windows.Forms.TextBox
        Me.lblTarifa = New System.Windows.Forms.Label
        Me.pnaAreas.SuspendLayout()
        Me.pnaEMC.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnaAreas
        '
        Me.pnaAreas.AutoSize = True
        Me.pnaAreas.Controls.Add(Me.chkFirmaElectronica)
        Me.pnaAreas.Controls.Add(Me.chkCteConv)
        Me.pnaAreas.Controls.Add(Me.cmdConceptoGastoEliminar)
        Me.pnaAreas.Controls.Add(Me.lblConceptoGasto)
        Me.pnaAreas.Controls.Add(Me.txtConceptoGasto)
        Me.pnaAreas.Controls.Add(Me.lblNombre)
        Me.pnaAreas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnaAreas.Location = New System.Drawing.Point(0, 90)
        Me.pnaAreas.Name = "pnaAreas"
        Me.pnaAreas.Padding = New System.Windows.Forms.Padding(5)
        Me.pnaAreas.Size = New System.Drawing.Size(894, 105)
        Me.pnaAreas.TabIndex = 1
        '
        'chkFirmaElectronica
        '
        Me.chkFirmaElectronica.AutoSize = True
        Me.chkFirmaElectronica.Location = New System.Drawing.Point(178, 57)
        Me.chkFirmaElectronica.Name = "chkFirmaElectronica"
        Me.chkFirmaElectronica.Size = New System.Drawing.Size(177, 17)
        Me.chkFirmaElectronica.TabIndex = 2
        Me.chkFirmaElectronica.Text = "Firma Electrónica Obligatoria"
        Me.chkFirmaElectronica.UseVisualStyleBackColor = True
        '
        'chkCteConv
        '
        Me.chkCteConv.AutoSize = True
        Me.chkCteConv.Location = New System.Drawing.Point(178, 80)
        Me.chkCteConv.Name = "chkCteConv"
        Me.chkCteConv.Size = New System.Drawing.Size(597, 17)
        Me.chkCteConv.TabIndex = 3
        Me.chkCteConv.Text = "Los clientes del Registro de Entradas y Salidas toman las condiciones de este EMC"
        Me.chkCteConv.UseVisualStyleBackColor = True
        '
        'cmdConceptoGastoEliminar
        '
        Me.cmdConceptoGastoEliminar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConceptoGastoEliminar.Location = New System.Drawing.Point(445, 28)
        Me.cmdConceptoGastoEliminar.Name = StringResolver.Decode(-2072611362)
        Me.cmdConceptoGastoEliminar.Size = New System.Drawing.Size(27, 23)
        Me.cmdConceptoGastoEliminar.TabIndex = 1
        Me.cmdConceptoGastoEliminar.UseVisualStyleBackColor = False
        '
        'lblConceptoGasto
        '
        Me.lblConceptoGasto.Location = New System.Drawing.Point(12, 35)
        Me.lblConceptoGasto.Name = "lblConceptoGasto"
        Me.lblConceptoGasto.Size = New System.Drawing.Size(160, 15)
        Me.lblConceptoGasto.TabIndex = 7
        Me.lblConceptoGasto.Text = "Concepto de Gasto:"
        Me.lblConceptoGasto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtConceptoGasto
        '
        Me.txtConceptoGasto.BackColor = System.Drawing.Color.White
        Me.txtConceptoGasto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtConceptoGasto.Location = New System.Drawing.Point(178, 31)
        Me.txtConceptoGasto.Name = "txtConceptoGasto"
        Me.txtConceptoGasto.ReadOnly = True
        Me.txtConceptoGasto.Size = New System.Drawing.Size(261, 20)
        Me.txtConceptoGasto.TabIndex = 0
        Me.txtConceptoGasto.Tag = System.String.Empty
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.Location = New System.Drawing.Point(6, 5)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(128, 16)
        Me.lblNombre.TabIndex = 1
        Me.lblNombre.Text = "1. Condiciones EMC"
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitulo.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.Location = New System.Drawing.Point(5, 5)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(207, 16)
        Me.lblTitulo.TabIndex = 1
        Me.lblTitulo.Text = "2. Conceptos de Gasto asociados"
        '
        'pnaEMC
        '
        Me.pnaEMC.AutoSize = True
        Me.pnaEMC.Controls.Add(Me.chkPrefactura)
        Me.pnaEMC.Controls.Add(Me.cmdConceptoGasto)
        Me.pnaEMC.Controls.Add(Me.lblCtePrefact)
        Me.pnaEMC.Controls.Add(Me.txtCtePrefact)
        Me.pnaEMC.Controls.Add(Me.lblTitulo)
        Me.pnaEMC.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnaEMC.Location = New System.Drawing.Point(0, 0)
        Me.pnaEMC.Name = "pnaEMC"
        Me.pnaEMC.Padding = New System.Windows.Forms.Padding(5, 5, 5, 10)
        Me.pnaEMC.Size = New System.Drawing.Size(894, 90)
        Me.pnaEMC.TabIndex = 0
        '
        'chkPrefactura
        '
        Me.chkPrefactura.AutoSize = True
        Me.chkPrefactura.Location = New System.Drawing.Point(178, 60)
        Me.chkPrefactura.Name = StringResolver.Decode(-2072593516)
        Me.chkPrefactura.Size = New System.Drawing.Size(177, 17)
        Me.chkPrefactura.TabIndex = 2
        Me.chkPrefactura.Text = "Firma Electrónica Obligatoria"
        Me.chkPrefactura.UseVisualStyleBackColor = True
        '
        'cmdConceptoGasto
        '
        Me.cmdConceptoGasto.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConceptoGasto.Location = New System.Drawing.Point(445, 31)
        Me.cmdConceptoGasto.Name = StringResolver.Decode(-2072608955)
        Me.cmdConceptoGasto.Size = New System.Drawing.Size(27, 23)
        Me.cmdConceptoGasto.TabIndex = 1
        Me.cmdConceptoGasto.UseVisualStyleBackColor = False
        '
        'lblCtePrefact
        '
        Me.lblCtePrefact.Location = New System.Drawing.Point(12, 38)
        Me.lblCtePrefact.Name = StringResolver.Decode(-2072616362)
        Me.lblCtePrefact.Size = New System.Drawing.Size(160, 15)
        Me.lblCtePrefact.TabIndex = 7
        Me.lblCtePrefact.Text = "Concepto de Gasto:"
        Me.lblCtePrefact.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCtePrefact
        '
        Me.txtCtePrefact.BackColor = System.Drawing.Color.White
        Me.txtCtePrefact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCtePrefact.Location = New System.Drawing.Point(178, 34)
        Me.txtCtePrefact.Name = StringResolver.Decode(-2072593530)
        Me.txtCtePrefact.ReadOnly = True
        Me.txtCtePrefact.Size = New System.Drawing.Size(261, 20)
        Me.txtCtePrefact.TabIndex = 0
        Me.txtCtePrefact.Tag = System.String.Empty
        '
        'lblTarifa
        '
        Me.lblTarifa.Location = New System.Drawing.Point(-3, 208)
        Me.lblTarifa.Name = "lblTarifa"
        Me.lblTarifa.Size = New System.Drawing.Size(300, 85)
        Me.lblTarifa.TabIndex = 7
        Me.lblTarifa.Text = "Si está marcado no estará incluido en el Descarte Estándar."
        '
        'WindowOptionsControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnaAreas)
        Me.Controls.Add(Me.lblTarifa)
        Me.Controls.Add(Me.pnaEMC)
        Me.Name = StringResolver.Decode(-2072593856)
        Me.Size = New System.Drawing.Size(894, 444)
        Me.pnaAreas.ResumeLayout(False)
        Me.pnaAreas.PerformLayout()
        Me.pnaEMC.ResumeLayout(False)
        Me.pnaEMC.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

    Friend WithEvents pnaAreas As Panel
    Friend WithEvents lblNombre As Label
    Friend WithEvents lblTitulo As Label
    Friend WithEvents pnaEMC As Panel
    Friend WithEvents cmdConceptoGastoEliminar As Button
    Friend WithEvents lblConceptoGasto As Label
    Friend WithEvents txtConceptoGasto As TextBox
    Friend WithEvents cmdConceptoGasto As Button
    Friend WithEvents lblCtePrefact As Label
    Friend WithEvents txtCtePrefact As TextBox
    Friend WithEvents lblTarifa As Label
    Friend WithEvents chkCteConv As CheckBox
    Friend WithEvents chkFirmaElectronica As CheckBox
    Friend WithEvents chkPrefactura As CheckBox

End Class
