<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaptureEditor
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Grid As objCaptura.Captura
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents SelectButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents MoveDownButton As System.Windows.Forms.Button
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.SelectButton = New System.Windows.Forms.Button()
        Me.MoveDownButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.MoveUpButton = New System.Windows.Forms.Button()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.Grid = New objCaptura.Captura()
        Me.ToolbarPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.AutoSize = True
        Me.ToolbarPanel.Controls.Add(Me.RemoveButton)
        Me.ToolbarPanel.Controls.Add(Me.SelectButton)
        Me.ToolbarPanel.Controls.Add(Me.MoveDownButton)
        Me.ToolbarPanel.Controls.Add(Me.TitleLabel)
        Me.ToolbarPanel.Controls.Add(Me.MoveUpButton)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 366)
        Me.ToolbarPanel.Name = StringResolver.Decode(-2072594335)
        Me.ToolbarPanel.Size = New System.Drawing.Size(837, 123)
        Me.ToolbarPanel.TabIndex = 1
        Me.ToolbarPanel.Visible = False
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Location = New System.Drawing.Point(444, 46)
        Me.RemoveButton.Name = StringResolver.Decode(-2072608891)
        Me.RemoveButton.Size = New System.Drawing.Size(27, 23)
        Me.RemoveButton.TabIndex = 2
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'SelectButton
        '
        Me.SelectButton.BackColor = System.Drawing.SystemColors.Control
        Me.SelectButton.Location = New System.Drawing.Point(444, 24)
        Me.SelectButton.Name = StringResolver.Decode(-2072608955)
        Me.SelectButton.Size = New System.Drawing.Size(27, 23)
        Me.SelectButton.TabIndex = 1
        Me.SelectButton.UseVisualStyleBackColor = False
        '
        'MoveDownButton
        '
        Me.MoveDownButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveDownButton.Location = New System.Drawing.Point(444, 97)
        Me.MoveDownButton.Name = StringResolver.Decode(-2072624384)
        Me.MoveDownButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveDownButton.TabIndex = 4
        Me.MoveDownButton.UseVisualStyleBackColor = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(1, 0)
        Me.TitleLabel.Name = StringResolver.Decode(-2072625868)
        Me.TitleLabel.Size = New System.Drawing.Size(364, 16)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = StringResolver.Decode(-2072595510)
        '
        'MoveUpButton
        '
        Me.MoveUpButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveUpButton.Location = New System.Drawing.Point(444, 73)
        Me.MoveUpButton.Name = StringResolver.Decode(-2072624270)
        Me.MoveUpButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveUpButton.TabIndex = 3
        Me.MoveUpButton.UseVisualStyleBackColor = False
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.Controls.Add(Me.HeaderLabel)
        Me.HeaderPanel.Controls.Add(Me.Grid)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = StringResolver.Decode(-2072593501)
        Me.HeaderPanel.Size = New System.Drawing.Size(837, 366)
        Me.HeaderPanel.TabIndex = 0
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderLabel.Name = StringResolver.Decode(-2072625811)
        Me.HeaderLabel.Size = New System.Drawing.Size(162, 16)
        Me.HeaderLabel.TabIndex = 1
        Me.HeaderLabel.Text = StringResolver.Decode(-2072595949)
        '
        'Grid
        '
        Me.Grid.BackColor = System.Drawing.SystemColors.Control
        Me.Grid.Bloqueado = False
        Me.Grid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Grid.ColorFondo = System.Drawing.Color.Empty
        Me.Grid.ColorTitulo = System.Drawing.Color.Empty
        Me.Grid.ColumnaSeleccionada = 0
        Me.Grid.Dibujar = False
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Grid.LineaSeleccionada = 0
        Me.Grid.Location = New System.Drawing.Point(0, 16)
        Me.Grid.Margin = New System.Windows.Forms.Padding(0)
        Me.Grid.MaximumSize = New System.Drawing.Size(600, 350)
        Me.Grid.Name = StringResolver.Decode(-2072595843)
        Me.Grid.NombreColumnaSeleccionada = String.Empty
        Me.Grid.Size = New System.Drawing.Size(600, 350)
        Me.Grid.TabIndex = 0
        '
        'CaptureEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Name = StringResolver.Decode(-2072595871)
        Me.Size = New System.Drawing.Size(837, 528)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
