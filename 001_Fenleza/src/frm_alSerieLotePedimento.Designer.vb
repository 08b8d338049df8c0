<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alSerieLotePedimento
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  Friend WithEvents PanelHeader As System.Windows.Forms.Panel
  Friend WithEvents LblCantidadObjetivo As System.Windows.Forms.Label
  Friend WithEvents LblCaptionCantidad As System.Windows.Forms.Label
  Friend WithEvents BtnAplicarAutomatico As System.Windows.Forms.Button
  Friend WithEvents LblCantidadAsignada As System.Windows.Forms.Label
  Friend WithEvents LblCaptionAsignada As System.Windows.Forms.Label
  Friend WithEvents LblCantidadSeleccionada As System.Windows.Forms.Label
  Friend WithEvents LblCaptionSeleccionada As System.Windows.Forms.Label
  Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
  Friend WithEvents BuscadorLote As DrataLor.ocxBuscar
  Friend WithEvents CapturaLineas As objCaptura.Captura
  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.PanelHeader = New System.Windows.Forms.Panel()
    Me.BtnAplicarAutomatico = New System.Windows.Forms.Button()
    Me.LblCantidadSeleccionada = New System.Windows.Forms.Label()
    Me.LblCaptionSeleccionada = New System.Windows.Forms.Label()
    Me.LblCantidadAsignada = New System.Windows.Forms.Label()
    Me.LblCaptionAsignada = New System.Windows.Forms.Label()
    Me.LblCantidadObjetivo = New System.Windows.Forms.Label()
    Me.LblCaptionCantidad = New System.Windows.Forms.Label()
    Me.ToolBar = New System.Windows.Forms.ToolStrip()
    Me.BuscadorLote = New DrataLor.ocxBuscar()
    Me.CapturaLineas = New objCaptura.Captura()
    Me.PanelHeader.SuspendLayout()
    Me.SuspendLayout()
    '
    'PanelHeader
    '
    Me.PanelHeader.Controls.Add(Me.BtnAplicarAutomatico)
    Me.PanelHeader.Controls.Add(Me.LblCantidadSeleccionada)
    Me.PanelHeader.Controls.Add(Me.LblCaptionSeleccionada)
    Me.PanelHeader.Controls.Add(Me.LblCantidadAsignada)
    Me.PanelHeader.Controls.Add(Me.LblCaptionAsignada)
    Me.PanelHeader.Controls.Add(Me.LblCantidadObjetivo)
    Me.PanelHeader.Controls.Add(Me.LblCaptionCantidad)
    Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelHeader.Location = New System.Drawing.Point(0, 25)
    Me.PanelHeader.Name = "ctl_Encabezado"
    Me.PanelHeader.Size = New System.Drawing.Size(749, 80)
    Me.PanelHeader.TabIndex = 0
    '
    'BtnAplicarAutomatico
    '
    Me.BtnAplicarAutomatico.Location = New System.Drawing.Point(262, 4)
    Me.BtnAplicarAutomatico.Name = "btn_AplicarAutomatico"
    Me.BtnAplicarAutomatico.Size = New System.Drawing.Size(167, 23)
    Me.BtnAplicarAutomatico.TabIndex = 0
    Me.BtnAplicarAutomatico.Text = "Aplicar automáticamente"
    Me.BtnAplicarAutomatico.UseVisualStyleBackColor = True
    '
    'LblCantidadSeleccionada
    '
    Me.LblCantidadSeleccionada.AutoSize = True
    Me.LblCantidadSeleccionada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LblCantidadSeleccionada.Location = New System.Drawing.Point(173, 55)
    Me.LblCantidadSeleccionada.Name = "lbl_Unidades"
    Me.LblCantidadSeleccionada.Size = New System.Drawing.Size(32, 13)
    Me.LblCantidadSeleccionada.TabIndex = 3
    Me.LblCantidadSeleccionada.Text = "0.00"
    Me.LblCantidadSeleccionada.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'LblCaptionSeleccionada
    '
    Me.LblCaptionSeleccionada.AutoSize = True
    Me.LblCaptionSeleccionada.Location = New System.Drawing.Point(12, 55)
    Me.LblCaptionSeleccionada.Name = "Label2"
    Me.LblCaptionSeleccionada.Size = New System.Drawing.Size(92, 13)
    Me.LblCaptionSeleccionada.TabIndex = 0
    Me.LblCaptionSeleccionada.Text = "Total de unidades:"
    '
    'LblCantidadAsignada
    '
    Me.LblCantidadAsignada.AutoSize = True
    Me.LblCantidadAsignada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LblCantidadAsignada.Location = New System.Drawing.Point(173, 32)
    Me.LblCantidadAsignada.Name = "lbl_OrigenUnidades"
    Me.LblCantidadAsignada.Size = New System.Drawing.Size(32, 13)
    Me.LblCantidadAsignada.TabIndex = 2
    Me.LblCantidadAsignada.Text = "0.00"
    Me.LblCantidadAsignada.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'LblCaptionAsignada
    '
    Me.LblCaptionAsignada.AutoSize = True
    Me.LblCaptionAsignada.Location = New System.Drawing.Point(12, 32)
    Me.LblCaptionAsignada.Name = "lbl_OrigenLotes"
    Me.LblCaptionAsignada.Size = New System.Drawing.Size(99, 13)
    Me.LblCaptionAsignada.TabIndex = 0
    Me.LblCaptionAsignada.Text = "Unidades asignadas:"
    '
    'LblCantidadObjetivo
    '
    Me.LblCantidadObjetivo.AutoSize = True
    Me.LblCantidadObjetivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LblCantidadObjetivo.Location = New System.Drawing.Point(173, 9)
    Me.LblCantidadObjetivo.Name = "lbl_OrigenCantidad"
    Me.LblCantidadObjetivo.Size = New System.Drawing.Size(32, 13)
    Me.LblCantidadObjetivo.TabIndex = 1
    Me.LblCantidadObjetivo.Text = "0.00"
    Me.LblCantidadObjetivo.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'LblCaptionCantidad
    '
    Me.LblCaptionCantidad.AutoSize = True
    Me.LblCaptionCantidad.Location = New System.Drawing.Point(12, 9)
    Me.LblCaptionCantidad.Name = "lbl_Lotes"
    Me.LblCaptionCantidad.Size = New System.Drawing.Size(96, 13)
    Me.LblCaptionCantidad.TabIndex = 0
    Me.LblCaptionCantidad.Text = "Cantidad a asignar:"
    '
    'ToolBar
    '
    Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
    Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.ToolBar.Location = New System.Drawing.Point(0, 0)
    Me.ToolBar.Name = "lbl_Cantidad"
    Me.ToolBar.ShowItemToolTips = False
    Me.ToolBar.Size = New System.Drawing.Size(749, 25)
    Me.ToolBar.TabIndex = 23
    '
    'BuscadorLote
    '
    Me.BuscadorLote.BackColor = System.Drawing.Color.White
    Me.BuscadorLote.Dock = System.Windows.Forms.DockStyle.Top
    Me.BuscadorLote.Location = New System.Drawing.Point(0, 105)
    Me.BuscadorLote.Name = "ocxSerieLote"
    Me.BuscadorLote.Size = New System.Drawing.Size(749, 35)
    Me.BuscadorLote.TabIndex = 24
    '
    'CapturaLineas
    '
    Me.CapturaLineas.BackColor = System.Drawing.SystemColors.Control
    Me.CapturaLineas.Bloqueado = False
    Me.CapturaLineas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.CapturaLineas.ColorFondo = System.Drawing.Color.Empty
    Me.CapturaLineas.ColorTitulo = System.Drawing.Color.Empty
    Me.CapturaLineas.ColumnaSeleccionada = 0
    Me.CapturaLineas.Dibujar = False
    Me.CapturaLineas.Dock = System.Windows.Forms.DockStyle.Fill
    Me.CapturaLineas.LineaSeleccionada = 0
    Me.CapturaLineas.Location = New System.Drawing.Point(0, 140)
    Me.CapturaLineas.Margin = New System.Windows.Forms.Padding(0)
    Me.CapturaLineas.Name = "ctl_Partidas"
    Me.CapturaLineas.NombreColumnaSeleccionada = String.Empty
    Me.CapturaLineas.Size = New System.Drawing.Size(749, 272)
    Me.CapturaLineas.TabIndex = 1
    '
    'frm_alSerieLotePedimento
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(749, 412)
    Me.Controls.Add(Me.CapturaLineas)
    Me.Controls.Add(Me.BuscadorLote)
    Me.Controls.Add(Me.PanelHeader)
    Me.Controls.Add(Me.ToolBar)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frm_alSerieLotePedimento"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "frm_alSerieLotePedimento"
    Me.PanelHeader.ResumeLayout(False)
    Me.PanelHeader.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
