<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_srCondicionContrato
    Inherits Fenleza.frmDatos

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
        Me.pnlDatos = New System.Windows.Forms.Panel
        Me.pnlContenido = New System.Windows.Forms.Panel
        Me.pnlCondicion = New CaptureDashboard
        Me.pnlCondiciones = New System.Windows.Forms.Panel
        Me.pnlSeries = New EventScheduler
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.pnlBoton = New System.Windows.Forms.Panel
        Me.btnProductosSeries1 = New TotalsReportControl
        Me.pnlSuperior = New System.Windows.Forms.Panel
        Me.pnlMedio = New System.Windows.Forms.Panel
        Me.capCliente = New DocumentLinesPanel
        Me.pnlDatos.SuspendLayout()
        Me.pnlContenido.SuspendLayout()
        Me.pnlCondiciones.SuspendLayout()
        Me.pnlBoton.SuspendLayout()
        Me.pnlMedio.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDatos
        '
        Me.pnlDatos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDatos.Controls.Add(Me.pnlContenido)
        Me.pnlDatos.Location = New System.Drawing.Point(493, 56)
        Me.pnlDatos.Name = StringDecoder.GetString(-943684543)
        Me.pnlDatos.Size = New System.Drawing.Size(718, 411)
        Me.pnlDatos.TabIndex = 8
        '
        'pnlContenido
        '
        Me.pnlContenido.BackColor = System.Drawing.SystemColors.Window
        Me.pnlContenido.Controls.Add(Me.pnlCondicion)
        Me.pnlContenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenido.Location = New System.Drawing.Point(0, 0)
        Me.pnlContenido.Name = "pnlContenido"
        Me.pnlContenido.Size = New System.Drawing.Size(716, 409)
        Me.pnlContenido.TabIndex = 3
        '
        'pnlCondicion
        '
        Me.pnlCondicion.BackColor = System.Drawing.Color.White
        Me.pnlCondicion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCondicion.Location = New System.Drawing.Point(0, 0)
        Me.pnlCondicion.Name = "pnlCondicion"
        Me.pnlCondicion.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlCondicion.Size = New System.Drawing.Size(716, 409)
        Me.pnlCondicion.TabIndex = 0
        '
        'pnlCondiciones
        '
        Me.pnlCondiciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCondiciones.Controls.Add(Me.pnlSeries)
        Me.pnlCondiciones.Location = New System.Drawing.Point(25, 158)
        Me.pnlCondiciones.Name = StringDecoder.GetString(-943684102)
        Me.pnlCondiciones.Size = New System.Drawing.Size(529, 100)
        Me.pnlCondiciones.TabIndex = 9
        '
        'pnlSeries
        '
        Me.pnlSeries.BackColor = System.Drawing.Color.White
        Me.pnlSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeries.Location = New System.Drawing.Point(0, 0)
        Me.pnlSeries.Name = "pnlSeries"
        Me.pnlSeries.Size = New System.Drawing.Size(527, 98)
        Me.pnlSeries.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleName = String.Empty
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 13)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(798, 25)
        Me.ToolStrip1.TabIndex = 22
        '
        'pnlBoton
        '
        Me.pnlBoton.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBoton.Controls.Add(Me.btnProductosSeries1)
        Me.pnlBoton.Location = New System.Drawing.Point(201, 340)
        Me.pnlBoton.Name = StringDecoder.GetString(-943684803)
        Me.pnlBoton.Size = New System.Drawing.Size(200, 100)
        Me.pnlBoton.TabIndex = 23
        '
        'btnProductosSeries1
        '
        Me.btnProductosSeries1.BackColor = System.Drawing.Color.White
        Me.btnProductosSeries1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnProductosSeries1.Location = New System.Drawing.Point(5, 5)
        Me.btnProductosSeries1.Name = "btnProductosSeries1"
        Me.btnProductosSeries1.Size = New System.Drawing.Size(188, 88)
        Me.btnProductosSeries1.TabIndex = 0
        '
        'pnlSuperior
        '
        Me.pnlSuperior.Location = New System.Drawing.Point(195, 68)
        Me.pnlSuperior.Name = "pnlSuperior"
        Me.pnlSuperior.Size = New System.Drawing.Size(200, 100)
        Me.pnlSuperior.TabIndex = 24
        '
        'pnlMedio
        '
        Me.pnlMedio.Controls.Add(Me.capCliente)
        Me.pnlMedio.Location = New System.Drawing.Point(69, 302)
        Me.pnlMedio.Name = StringDecoder.GetString(-943664085)
        Me.pnlMedio.Size = New System.Drawing.Size(200, 100)
        Me.pnlMedio.TabIndex = 25
        '
        'capCliente
        '
        Me.capCliente.BackColor = System.Drawing.Color.White
        Me.capCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.capCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.capCliente.Location = New System.Drawing.Point(0, 0)
        Me.capCliente.Name = "capCliente"
        Me.capCliente.Size = New System.Drawing.Size(200, 100)
        Me.capCliente.TabIndex = 0
        '
        'frm_srCondicionContrato
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.pnlMedio)
        Me.Controls.Add(Me.pnlSuperior)
        Me.Controls.Add(Me.pnlBoton)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.pnlCondiciones)
        Me.Controls.Add(Me.pnlDatos)
        Me.Name = "frm_srCondicionContrato"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnlDatos, 0)
        Me.Controls.SetChildIndex(Me.pnlCondiciones, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip1, 0)
        Me.Controls.SetChildIndex(Me.pnlBoton, 0)
        Me.Controls.SetChildIndex(Me.pnlSuperior, 0)
        Me.Controls.SetChildIndex(Me.pnlMedio, 0)
        Me.pnlDatos.ResumeLayout(False)
        Me.pnlContenido.ResumeLayout(False)
        Me.pnlCondiciones.ResumeLayout(False)
        Me.pnlBoton.ResumeLayout(False)
        Me.pnlMedio.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlDatos As System.Windows.Forms.Panel
    Friend WithEvents pnlContenido As System.Windows.Forms.Panel
    Friend WithEvents pnlCondicion As CaptureDashboard
    Friend WithEvents pnlCondiciones As System.Windows.Forms.Panel
    Friend WithEvents pnlSeries As EventScheduler
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlBoton As System.Windows.Forms.Panel
    Friend WithEvents btnProductosSeries1 As TotalsReportControl
    Friend WithEvents pnlSuperior As System.Windows.Forms.Panel
    Friend WithEvents pnlMedio As System.Windows.Forms.Panel
    Friend WithEvents capCliente As DocumentLinesPanel

End Class
