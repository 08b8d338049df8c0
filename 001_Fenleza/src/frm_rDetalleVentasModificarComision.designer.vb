<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rDetalleVentasModificarComision
    Inherits System.Windows.Forms.Form

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.rbRef = New System.Windows.Forms.RadioButton()
        Me.rbVal = New System.Windows.Forms.RadioButton()
        Me.lblFinal = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' Panel1
        ' 
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(497, 104)
        Me.Panel1.TabIndex = 13
        ' 
        ' Panel2
        ' 
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(497, 0)
        Me.Panel2.TabIndex = 2
        ' 
        ' Panel3
        ' 
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Controls.Add(Me.rbRef)
        Me.Panel3.Controls.Add(Me.rbVal)
        Me.Panel3.Controls.Add(Me.lblFinal)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(497, 104)
        Me.Panel3.TabIndex = 0
        ' 
        ' TextBox1
        ' 
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(171, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(141, 20)
        Me.TextBox1.TabIndex = 0
        ' 
        ' rbRef
        ' 
        Me.rbRef.AutoSize = True
        Me.rbRef.Location = New System.Drawing.Point(171, 72)
        Me.rbRef.Name = "rbRef"
        Me.rbRef.Size = New System.Drawing.Size(141, 17)
        Me.rbRef.TabIndex = 2
        Me.rbRef.TabStop = True
        Me.rbRef.Text = "Cambiar por referencia"
        Me.rbRef.UseVisualStyleBackColor = True
        ' 
        ' rbVal
        ' 
        Me.rbVal.AutoSize = True
        Me.rbVal.Location = New System.Drawing.Point(171, 53)
        Me.rbVal.Name = "rbVal"
        Me.rbVal.Size = New System.Drawing.Size(180, 17)
        Me.rbVal.TabIndex = 1
        Me.rbVal.TabStop = True
        Me.rbVal.Text = "Cambiar por valor en el merito"
        Me.rbVal.UseVisualStyleBackColor = True
        ' 
        ' lblFinal
        ' 
        Me.lblFinal.Font = New System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinal.Location = New System.Drawing.Point(171, 34)
        Me.lblFinal.Name = "lblFinal"
        Me.lblFinal.Size = New System.Drawing.Size(141, 15)
        Me.lblFinal.TabIndex = 0
        Me.lblFinal.Text = "$0"
        Me.lblFinal.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' Label1
        ' 
        Me.Label1.Location = New System.Drawing.Point(3, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Comision:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' Label2
        ' 
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Comision:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' ToolStrip1
        ' 
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(497, 25)
        Me.ToolStrip1.TabIndex = 14
        ' 
        ' Timer1
        ' 
        Me.Timer1.Interval = 350
        ' 
        ' frm_rDetalleVentasModificarComision
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(497, 129)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_rDetalleVentasModificarComision"
        Me.ShowInTaskbar = False
        Me.Text = "frm_rDetalleVentasModificarComision"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents rbRef As System.Windows.Forms.RadioButton
    Friend WithEvents rbVal As System.Windows.Forms.RadioButton
    Friend WithEvents lblFinal As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
