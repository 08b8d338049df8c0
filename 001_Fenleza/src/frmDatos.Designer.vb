<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDatos
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatos))
        Me.accBoton = New System.Windows.Forms.Button
        Me.TimerAuxiliar = New System.Windows.Forms.Timer(Me.components)
        Me.PanelPrincipal = New System.Windows.Forms.Panel
        Me.PanelSeleccion = New System.Windows.Forms.Panel
        Me.Fichas = New objFichas.Fichas
        Me.PanelConfig = New System.Windows.Forms.Panel
        Me.PanelCabecera = New System.Windows.Forms.Panel
        Me.TimerImagen = New System.Windows.Forms.Timer(Me.components)
        Me.Selector = New ObjectSelectorPanel
        Me.CamposConfiguracion = New ButtonListPanel
        Me.PanelPrincipal.SuspendLayout()
        Me.PanelSeleccion.SuspendLayout()
        Me.PanelConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'accBoton
        '
        Me.accBoton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.accBoton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.accBoton.Font = New System.Drawing.Font("Webdings", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accBoton.Location = New System.Drawing.Point(25, 420)
        Me.accBoton.Name = "accBoton"
        Me.accBoton.Size = New System.Drawing.Size(21, 20)
        Me.accBoton.TabIndex = 6
        Me.accBoton.TabStop = False
        Me.accBoton.Text = "8"
        Me.accBoton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.accBoton.UseVisualStyleBackColor = False
        Me.accBoton.Visible = False
        '
        'PanelPrincipal
        '
        Me.PanelPrincipal.BackColor = System.Drawing.Color.Transparent
        Me.PanelPrincipal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelPrincipal.Controls.Add(Me.PanelSeleccion)
        Me.PanelPrincipal.Controls.Add(Me.Fichas)
        Me.PanelPrincipal.Controls.Add(Me.PanelConfig)
        Me.PanelPrincipal.Location = New System.Drawing.Point(0, 19)
        Me.PanelPrincipal.Name = "PanelPrincipal"
        Me.PanelPrincipal.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelPrincipal.Size = New System.Drawing.Size(164, 62)
        Me.PanelPrincipal.TabIndex = 0
        Me.PanelPrincipal.Visible = False
        '
        'PanelSeleccion
        '
        Me.PanelSeleccion.BackColor = System.Drawing.Color.Transparent
        Me.PanelSeleccion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelSeleccion.Controls.Add(Me.Selector)
        Me.PanelSeleccion.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelSeleccion.Location = New System.Drawing.Point(64, 37)
        Me.PanelSeleccion.Name = "PanelSeleccion"
        Me.PanelSeleccion.Size = New System.Drawing.Size(90, 15)
        Me.PanelSeleccion.TabIndex = 22
        Me.PanelSeleccion.Visible = False
        '
        'Fichas
        '
        Me.Fichas.BackColor = System.Drawing.Color.White
        Me.Fichas.Dibujar = False
        Me.Fichas.Dock = System.Windows.Forms.DockStyle.Left
        Me.Fichas.Location = New System.Drawing.Point(10, 37)
        Me.Fichas.Name = "Fichas"
        Me.Fichas.Size = New System.Drawing.Size(128, 15)
        Me.Fichas.TabIndex = 1
        Me.Fichas.TabStop = False
        '
        'PanelConfig
        '
        Me.PanelConfig.AutoSize = True
        Me.PanelConfig.BackColor = System.Drawing.Color.White
        Me.PanelConfig.Controls.Add(Me.CamposConfiguracion)
        Me.PanelConfig.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelConfig.Location = New System.Drawing.Point(10, 10)
        Me.PanelConfig.Name = "PanelConfig"
        Me.PanelConfig.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelConfig.Size = New System.Drawing.Size(144, 27)
        Me.PanelConfig.TabIndex = 111
        Me.PanelConfig.Visible = False
        '
        'PanelCabecera
        '
        Me.PanelCabecera.BackColor = System.Drawing.Color.Navy
        Me.PanelCabecera.BackgroundImage = CType(ImageResources.GetBitmap13(), System.Drawing.Image)
        Me.PanelCabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCabecera.Location = New System.Drawing.Point(0, 0)
        Me.PanelCabecera.MinimumSize = New System.Drawing.Size(0, 10)
        Me.PanelCabecera.Name = "PanelCabecera"
        Me.PanelCabecera.Size = New System.Drawing.Size(798, 13)
        Me.PanelCabecera.TabIndex = 1
        '
        'TimerImagen
        '
        Me.TimerImagen.Interval = 5000
        '
        'Selector
        '
        Me.Selector.BackColor = System.Drawing.Color.White
        Me.Selector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Selector.Location = New System.Drawing.Point(0, 0)
        Me.Selector.Name = "Selector"
        Me.Selector.Size = New System.Drawing.Size(90, 15)
        Me.Selector.TabIndex = 21
        '
        'CamposConfiguracion
        '
        Me.CamposConfiguracion.AutoSize = True
        Me.CamposConfiguracion.BackColor = System.Drawing.Color.White
        Me.CamposConfiguracion.Dock = System.Windows.Forms.DockStyle.Top
        Me.CamposConfiguracion.Location = New System.Drawing.Point(5, 5)
        Me.CamposConfiguracion.Name = "CamposConfiguracion"
        Me.CamposConfiguracion.Size = New System.Drawing.Size(134, 17)
        Me.CamposConfiguracion.TabIndex = 1
        Me.CamposConfiguracion.TabStop = False
        '
        'frmDatos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.accBoton)
        Me.Controls.Add(Me.PanelPrincipal)
        Me.Controls.Add(Me.PanelCabecera)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmDatos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmDatos"
        Me.PanelPrincipal.ResumeLayout(False)
        Me.PanelPrincipal.PerformLayout()
        Me.PanelSeleccion.ResumeLayout(False)
        Me.PanelConfig.ResumeLayout(False)
        Me.PanelConfig.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents accBoton As System.Windows.Forms.Button
    Friend WithEvents Fichas As objFichas.Fichas 'Botones de ficha
    Friend WithEvents PanelPrincipal As System.Windows.Forms.Panel
    Friend WithEvents PanelCabecera As System.Windows.Forms.Panel
    Friend WithEvents TimerAuxiliar As System.Windows.Forms.Timer
    Friend WithEvents PanelSeleccion As System.Windows.Forms.Panel
    Friend WithEvents Selector As ObjectSelectorPanel
    Friend WithEvents TimerImagen As System.Windows.Forms.Timer
    Friend WithEvents PanelConfig As System.Windows.Forms.Panel
    Friend WithEvents CamposConfiguracion As ButtonListPanel
End Class
