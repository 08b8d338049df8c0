<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddendaContra
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tAddenda As System.Windows.Forms.TextBox
    Friend WithEvents bAddendaOK As System.Windows.Forms.Button
    Friend WithEvents bAddendaCancela As System.Windows.Forms.Button

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tAddenda = New System.Windows.Forms.TextBox()
        Me.bAddendaOK = New System.Windows.Forms.Button()
        Me.bAddendaCancela = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'tAddenda
        '
        Me.tAddenda.Location = New System.Drawing.Point(12, 12)
        Me.tAddenda.Name = "tAddenda"
        Me.tAddenda.Size = New System.Drawing.Size(353, 20)
        Me.tAddenda.TabIndex = 0
        Me.tAddenda.UseSystemPasswordChar = True
        '
        'bAddendaOK
        '
        Me.bAddendaOK.Location = New System.Drawing.Point(209, 38)
        Me.bAddendaOK.Name = "bAddendaOK"
        Me.bAddendaOK.Size = New System.Drawing.Size(75, 23)
        Me.bAddendaOK.TabIndex = 1
        Me.bAddendaOK.Text = "Aceptar"
        Me.bAddendaOK.UseVisualStyleBackColor = True
        '
        'bAddendaCancela
        '
        Me.bAddendaCancela.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bAddendaCancela.Location = New System.Drawing.Point(290, 38)
        Me.bAddendaCancela.Name = "bAddendaCancela"
        Me.bAddendaCancela.Size = New System.Drawing.Size(75, 23)
        Me.bAddendaCancela.TabIndex = 2
        Me.bAddendaCancela.Text = "Cancelar"
        Me.bAddendaCancela.UseVisualStyleBackColor = True
        '
        'frmAddendaContra
        '
        Me.AcceptButton = Me.bAddendaOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.bAddendaCancela
        Me.ClientSize = New System.Drawing.Size(382, 77)
        Me.Controls.Add(Me.bAddendaCancela)
        Me.Controls.Add(Me.bAddendaOK)
        Me.Controls.Add(Me.tAddenda)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddendaContra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Especifique la palabra para acceso a la Addenda"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
