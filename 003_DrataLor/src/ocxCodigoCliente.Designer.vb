<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxCodigoCliente
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents registro As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents razon As System.Windows.Forms.Label
    Friend WithEvents labelrs As System.Windows.Forms.Label
    Friend WithEvents labeld As System.Windows.Forms.TextBox
    Friend WithEvents labelr As System.Windows.Forms.Label

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mmAcciones = New System.Windows.Forms.Button
        Me.registro = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.labelrs = New System.Windows.Forms.Label
        Me.labelr = New System.Windows.Forms.Label
        Me.labeld = New System.Windows.Forms.TextBox
        Me.razon = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mmAcciones
        '
        Me.mmAcciones.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mmAcciones.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.mmAcciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mmAcciones.Location = New System.Drawing.Point(86, 0)
        Me.mmAcciones.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.mmAcciones.Name = "mmAcciones"
        Me.mmAcciones.Size = New System.Drawing.Size(21, 20)
        Me.mmAcciones.TabIndex = 1
        Me.mmAcciones.TabStop = False
        Me.mmAcciones.Text = "服"
        Me.mmAcciones.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.mmAcciones.UseVisualStyleBackColor = False
        Me.mmAcciones.Visible = False
        '
        'registro
        '
        Me.registro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.registro.Location = New System.Drawing.Point(0, 0)
        Me.registro.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.registro.Name = "registro"
        Me.registro.ShortcutsEnabled = False
        Me.registro.Size = New System.Drawing.Size(84, 20)
        Me.registro.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.labelrs)
        Me.Panel1.Controls.Add(Me.labelr)
        Me.Panel1.Controls.Add(Me.labeld)
        Me.Panel1.Controls.Add(Me.registro)
        Me.Panel1.Controls.Add(Me.mmAcciones)
        Me.Panel1.Controls.Add(Me.razon)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(645, 20)
        Me.Panel1.TabIndex = 2
        '
        'labelrs
        '
        Me.labelrs.AutoSize = True
        Me.labelrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelrs.Location = New System.Drawing.Point(110, 4)
        Me.labelrs.Name = "labelrs"
        Me.labelrs.Size = New System.Drawing.Size(78, 13)
        Me.labelrs.TabIndex = 3
        Me.labelrs.Text = "RAZON SOCIAL"
        Me.labelrs.Visible = False
        '
        'labelr
        '
        Me.labelr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelr.Location = New System.Drawing.Point(435, 0)
        Me.labelr.Name = "labelr"
        Me.labelr.Size = New System.Drawing.Size(182, 20)
        Me.labelr.TabIndex = 5
        Me.labelr.Text = "Este cliente no tiene crè╞«dito"
        Me.labelr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labeld
        '
        Me.labeld.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labeld.Location = New System.Drawing.Point(111, 0)
        Me.labeld.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.labeld.Name = "labeld"
        Me.labeld.ReadOnly = True
        Me.labeld.ShortcutsEnabled = False
        Me.labeld.Size = New System.Drawing.Size(215, 20)
        Me.labeld.TabIndex = 2
        '
        'razon
        '
        Me.razon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.razon.Location = New System.Drawing.Point(331, 0)
        Me.razon.Name = "razon"
        Me.razon.Size = New System.Drawing.Size(83, 20)
        Me.razon.TabIndex = 4
        Me.razon.Text = "Direcci츻╞"
        Me.razon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ocxCodigoCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ocxCodigoCliente"
        Me.Size = New System.Drawing.Size(645, 265)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents mmAcciones As System.Windows.Forms.Button

End Class
