<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StepCard
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnl_Fichas = New System.Windows.Forms.Panel()
        Me.pnl_Abajo = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_Fichas.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Fichas
        '
        Me.pnl_Fichas.BackColor = System.Drawing.Color.White
        Me.pnl_Fichas.Controls.Add(Me.pnl_Abajo)
        Me.pnl_Fichas.Controls.Add(Me.Label4)
        Me.pnl_Fichas.Controls.Add(Me.Label3)
        Me.pnl_Fichas.Controls.Add(Me.Label2)
        Me.pnl_Fichas.Controls.Add(Me.Label1)
        Me.pnl_Fichas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Fichas.ForeColor = System.Drawing.Color.Black
        Me.pnl_Fichas.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Fichas.Name = "pnl_Fichas"
        Me.pnl_Fichas.Size = New System.Drawing.Size(151, 94)
        Me.pnl_Fichas.TabIndex = 0
        '
        'pnl_Abajo
        '
        Me.pnl_Abajo.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Abajo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Abajo.Location = New System.Drawing.Point(0, 84)
        Me.pnl_Abajo.Name = "pnl_Abajo"
        Me.pnl_Abajo.Size = New System.Drawing.Size(151, 10)
        Me.pnl_Abajo.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(151, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Estado 3"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(151, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Estado 2"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Estado 1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(151, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "María Pérez Gómez"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StepCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gray
        Me.Controls.Add(Me.pnl_Fichas)
        Me.Name = "pnl_Arriba"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Size = New System.Drawing.Size(154, 94)
        Me.pnl_Fichas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Fichas As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnl_Abajo As System.Windows.Forms.Panel
End Class
