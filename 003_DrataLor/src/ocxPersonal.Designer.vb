<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxPersonal
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlContenedor = New System.Windows.Forms.Panel
        Me.txtClave = New System.Windows.Forms.TextBox
        Me.lblPersonal = New System.Windows.Forms.Label
        Me.cmdSeleccionar = New System.Windows.Forms.Button
        Me.pnlContenedor.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlContenedor
        '
        Me.pnlContenedor.AutoSize = True
        Me.pnlContenedor.Controls.Add(Me.txtClave)
        Me.pnlContenedor.Controls.Add(Me.lblPersonal)
        Me.pnlContenedor.Controls.Add(Me.cmdSeleccionar)
        Me.pnlContenedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContenedor.Location = New System.Drawing.Point(0, 0)
        Me.pnlContenedor.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlContenedor.Name = "pnlContenedor"
        Me.pnlContenedor.Size = New System.Drawing.Size(561, 20)
        Me.pnlContenedor.TabIndex = 3
        '
        'txtClave
        '
        Me.txtClave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClave.Location = New System.Drawing.Point(0, 0)
        Me.txtClave.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtClave.Name = "txtClave"
        Me.txtClave.ShortcutsEnabled = False
        Me.txtClave.Size = New System.Drawing.Size(84, 20)
        Me.txtClave.TabIndex = 0
        '
        'lblPersonal
        '
        Me.lblPersonal.AutoSize = True
        Me.lblPersonal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPersonal.Location = New System.Drawing.Point(90, 3)
        Me.lblPersonal.Name = "lblPersonal"
        Me.lblPersonal.Size = New System.Drawing.Size(0, 13)
        Me.lblPersonal.TabIndex = 3
        '
        'cmdSeleccionar
        '
        Me.cmdSeleccionar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSeleccionar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSeleccionar.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSeleccionar.Location = New System.Drawing.Point(90, 0)
        Me.cmdSeleccionar.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdSeleccionar.Name = "cmdSeleccionar"
        Me.cmdSeleccionar.Size = New System.Drawing.Size(21, 20)
        Me.cmdSeleccionar.TabIndex = 1
        Me.cmdSeleccionar.TabStop = False
        Me.cmdSeleccionar.Text = "•"
        Me.cmdSeleccionar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSeleccionar.UseVisualStyleBackColor = False
        Me.cmdSeleccionar.Visible = False
        '
        'ocxPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlContenedor)
        Me.Name = "ocxPersonal"
        Me.Size = New System.Drawing.Size(561, 354)
        Me.pnlContenedor.ResumeLayout(False)
        Me.pnlContenedor.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlContenedor As System.Windows.Forms.Panel
    Friend WithEvents txtClave As System.Windows.Forms.TextBox
    Friend WithEvents lblPersonal As System.Windows.Forms.Label
    Private WithEvents cmdSeleccionar As System.Windows.Forms.Button

End Class
