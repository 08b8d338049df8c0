<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alUbicacionInicial
    Inherits Fenleza.frmDatos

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
        Me.grpDatosFicha = New System.Windows.Forms.Panel()
        Me.Captura = New objCaptura.Captura()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtUbicacionInicial = New System.Windows.Forms.TextBox()
        Me.lblUbicacionInicial = New System.Windows.Forms.Label()
        Me.barMenu = New System.Windows.Forms.ToolStrip()
        Me.grpDatosFicha.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDatosFicha
        '
        Me.grpDatosFicha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grpDatosFicha.Controls.Add(Me.Captura)
        Me.grpDatosFicha.Controls.Add(Me.Panel1)
        Me.grpDatosFicha.Location = New System.Drawing.Point(185, 117)
        Me.grpDatosFicha.Name = StringDecoder.GetString(-943684543)
        Me.grpDatosFicha.Padding = New System.Windows.Forms.Padding(10)
        Me.grpDatosFicha.Size = New System.Drawing.Size(429, 231)
        Me.grpDatosFicha.TabIndex = 9
        '
        'Captura
        '
        Me.Captura.BackColor = System.Drawing.SystemColors.Control
        Me.Captura.Bloqueado = False
        Me.Captura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Captura.ColorFondo = System.Drawing.Color.Empty
        Me.Captura.ColorTitulo = System.Drawing.Color.Empty
        Me.Captura.ColumnaSeleccionada = 0
        Me.Captura.Dibujar = False
        Me.Captura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Captura.LineaSeleccionada = 0
        Me.Captura.Location = New System.Drawing.Point(10, 52)
        Me.Captura.MinimumSize = New System.Drawing.Size(2, 150)
        Me.Captura.Name = "Captura"
        Me.Captura.NombreColumnaSeleccionada = String.Empty
        Me.Captura.Size = New System.Drawing.Size(407, 167)
        Me.Captura.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtUbicacionInicial)
        Me.Panel1.Controls.Add(Me.lblUbicacionInicial)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(10, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(407, 42)
        Me.Panel1.TabIndex = 0
        '
        'txtUbicacionInicial
        '
        Me.txtUbicacionInicial.Location = New System.Drawing.Point(172, 11)
        Me.txtUbicacionInicial.Name = "txtUbicacionInicial"
        Me.txtUbicacionInicial.Size = New System.Drawing.Size(133, 20)
        Me.txtUbicacionInicial.TabIndex = 0
        Me.txtUbicacionInicial.Tag = String.Empty
        '
        'lblUbicacionInicial
        '
        Me.lblUbicacionInicial.Location = New System.Drawing.Point(6, 14)
        Me.lblUbicacionInicial.Name = "lblUbicacionInicial"
        Me.lblUbicacionInicial.Size = New System.Drawing.Size(160, 15)
        Me.lblUbicacionInicial.TabIndex = 28
        Me.lblUbicacionInicial.Text = "Ubicación inicial"
        Me.lblUbicacionInicial.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'barMenu
        '
        Me.barMenu.AccessibleName = String.Empty
        Me.barMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.barMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.barMenu.Location = New System.Drawing.Point(0, 13)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.ShowItemToolTips = False
        Me.barMenu.Size = New System.Drawing.Size(798, 25)
        Me.barMenu.TabIndex = 23
        '
        'frm_alUbicacionInicial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.barMenu)
        Me.Controls.Add(Me.grpDatosFicha)
        Me.Name = "frm_alUbicacionInicial"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.grpDatosFicha, 0)
        Me.Controls.SetChildIndex(Me.barMenu, 0)
        Me.grpDatosFicha.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpDatosFicha As System.Windows.Forms.Panel
    Friend WithEvents Captura As objCaptura.Captura
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtUbicacionInicial As System.Windows.Forms.TextBox
    Friend WithEvents lblUbicacionInicial As System.Windows.Forms.Label
    Friend WithEvents barMenu As System.Windows.Forms.ToolStrip
End Class
