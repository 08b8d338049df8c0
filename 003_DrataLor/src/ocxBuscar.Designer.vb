Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ocxBuscar
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = _
            New ComponentResourceManager(GetType(ocxBuscar))
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.lblTitulo = New System.Windows.Forms.Label
        Me.panMenu = New System.Windows.Forms.Panel
        Me.panCentro = New System.Windows.Forms.Panel
        Me.btnSiguiente = New System.Windows.Forms.Button
        Me.btnAnterior = New System.Windows.Forms.Button
        Me.timEsperar = New System.Windows.Forms.Timer(Me.components)
        Me.panMenu.SuspendLayout()
        Me.panCentro.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBuscar
        '
        Me.txtBuscar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBuscar.Location = New System.Drawing.Point(0, 0)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(448, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'lblTitulo
        '
        Me.lblTitulo.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTitulo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitulo.Location = New System.Drawing.Point(10, 7)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Padding = New System.Windows.Forms.Padding(0, 2, 2, 0)
        Me.lblTitulo.Size = New System.Drawing.Size(63, 20)
        Me.lblTitulo.TabIndex = 1
        Me.lblTitulo.Text = "Buscar"
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panMenu
        '
        Me.panMenu.Controls.Add(Me.panCentro)
        Me.panMenu.Controls.Add(Me.lblTitulo)
        Me.panMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMenu.Location = New System.Drawing.Point(0, 0)
        Me.panMenu.Name = "panMenu"
        Me.panMenu.Padding = New System.Windows.Forms.Padding(10, 7, 8, 8)
        Me.panMenu.Size = New System.Drawing.Size(725, 35)
        Me.panMenu.TabIndex = 2
        '
        'panCentro
        '
        Me.panCentro.Controls.Add(Me.txtBuscar)
        Me.panCentro.Controls.Add(Me.btnSiguiente)
        Me.panCentro.Controls.Add(Me.btnAnterior)
        Me.panCentro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCentro.Location = New System.Drawing.Point(73, 7)
        Me.panCentro.MaximumSize = New System.Drawing.Size(500, 20)
        Me.panCentro.Name = "panCentro"
        Me.panCentro.Size = New System.Drawing.Size(500, 20)
        Me.panCentro.TabIndex = 3
        '
        'btnSiguiente
        '
        Me.btnSiguiente.BackColor = System.Drawing.Color.White
        Me.btnSiguiente.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSiguiente.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnSiguiente.FlatAppearance.BorderSize = 0
        Me.btnSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSiguiente.Image = CType(resources.GetObject("btnSiguiente.Image"), System.Drawing.Image)
        Me.btnSiguiente.Location = New System.Drawing.Point(448, 0)
        Me.btnSiguiente.Name = "btnSiguiente"
        Me.btnSiguiente.Size = New System.Drawing.Size(26, 20)
        Me.btnSiguiente.TabIndex = 2
        Me.btnSiguiente.UseVisualStyleBackColor = False
        '
        'btnAnterior
        '
        Me.btnAnterior.BackColor = System.Drawing.Color.White
        Me.btnAnterior.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAnterior.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAnterior.FlatAppearance.BorderSize = 0
        Me.btnAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnterior.Image = CType(resources.GetObject("btnAnterior.Image"), System.Drawing.Image)
        Me.btnAnterior.Location = New System.Drawing.Point(474, 0)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Size = New System.Drawing.Size(26, 20)
        Me.btnAnterior.TabIndex = 2
        Me.btnAnterior.UseVisualStyleBackColor = False
        '
        'timEsperar
        '
        Me.timEsperar.Interval = 500
        '
        'ocxBuscar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.panMenu)
        Me.Name = "ocxBuscar"
        Me.Size = New System.Drawing.Size(725, 35)
        Me.panMenu.ResumeLayout(False)
        Me.panCentro.ResumeLayout(False)
        Me.panCentro.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents panMenu As System.Windows.Forms.Panel
    Friend WithEvents timEsperar As System.Windows.Forms.Timer
    Friend WithEvents panCentro As System.Windows.Forms.Panel
    Friend WithEvents btnAnterior As System.Windows.Forms.Button
    Friend WithEvents btnSiguiente As System.Windows.Forms.Button

End Class
