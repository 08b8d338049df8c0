<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxFormaPago
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SelectButton = New System.Windows.Forms.Button
        Me.MainTextBox = New System.Windows.Forms.TextBox
        Me.ContainerPanel = New System.Windows.Forms.Panel
        Me.ContainerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectButton
        '
        Me.SelectButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SelectButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SelectButton.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976278), 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectButton.Location = New System.Drawing.Point(279, 0)
        Me.SelectButton.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.SelectButton.Name = ResourceStringDecoder.GetString(1885001777)
        Me.SelectButton.Size = New System.Drawing.Size(21, 20)
        Me.SelectButton.TabIndex = 1
        Me.SelectButton.TabStop = False
        Me.SelectButton.Text = ResourceStringDecoder.GetString(1885001728)
        Me.SelectButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SelectButton.UseVisualStyleBackColor = False
        Me.SelectButton.Visible = False
        '
        'MainTextBox
        '
        Me.MainTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainTextBox.Location = New System.Drawing.Point(0, 0)
        Me.MainTextBox.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.MainTextBox.Name = ResourceStringDecoder.GetString(1884980742)
        Me.MainTextBox.Size = New System.Drawing.Size(273, 20)
        Me.MainTextBox.TabIndex = 0
        '
        'ContainerPanel
        '
        Me.ContainerPanel.AutoSize = True
        Me.ContainerPanel.Controls.Add(Me.MainTextBox)
        Me.ContainerPanel.Controls.Add(Me.SelectButton)
        Me.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContainerPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContainerPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ContainerPanel.Name = ResourceStringDecoder.GetString(1885001738)
        Me.ContainerPanel.Size = New System.Drawing.Size(488, 20)
        Me.ContainerPanel.TabIndex = 2
        '
        'ocxFormaPago
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ContainerPanel)
        Me.Name = ResourceStringDecoder.GetString(1885008910)
        Me.Size = New System.Drawing.Size(488, 330)
        Me.ContainerPanel.ResumeLayout(False)
        Me.ContainerPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents SelectButton As System.Windows.Forms.Button
    Friend WithEvents MainTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContainerPanel As System.Windows.Forms.Panel

End Class
