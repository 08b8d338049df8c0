<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPregunta
    Inherits ClaveCFG.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ContentPanel7 = New System.Windows.Forms.Panel
        Me.CaptureGrid = New objCaptura.Captura
        Me.QuestionBox = New System.Windows.Forms.TextBox
        Me.QuestionLabel = New System.Windows.Forms.Label
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.TitleToolStrip = New System.Windows.Forms.ToolStrip
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MainPanel.Controls.Add(Me.ContentPanel7)
        Me.MainPanel.Controls.Add(Me.TitleToolStrip)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(170, 10)
        Me.MainPanel.Name = StringResolver.Decode(-2072616424)
        Me.MainPanel.Size = New System.Drawing.Size(472, 373)
        Me.MainPanel.TabIndex = 4
        '
        'ContentPanel7
        '
        Me.ContentPanel7.AutoScroll = True
        Me.ContentPanel7.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel7.Controls.Add(Me.CaptureGrid)
        Me.ContentPanel7.Controls.Add(Me.QuestionBox)
        Me.ContentPanel7.Controls.Add(Me.QuestionLabel)
        Me.ContentPanel7.Controls.Add(Me.HeaderLabel)
        Me.ContentPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel7.Location = New System.Drawing.Point(0, 25)
        Me.ContentPanel7.Name = "pnlFondoControles"
        Me.ContentPanel7.Size = New System.Drawing.Size(472, 348)
        Me.ContentPanel7.TabIndex = 0
        '
        'CaptureGrid
        '
        Me.CaptureGrid.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureGrid.Bloqueado = True
        Me.CaptureGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureGrid.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureGrid.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureGrid.ColumnaSeleccionada = 0
        Me.CaptureGrid.Dibujar = False
        Me.CaptureGrid.LineaSeleccionada = 0
        Me.CaptureGrid.Location = New System.Drawing.Point(22, 61)
        Me.CaptureGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.CaptureGrid.Name = "Captura1"
        Me.CaptureGrid.NombreColumnaSeleccionada = ""
        Me.CaptureGrid.Size = New System.Drawing.Size(454, 224)
        Me.CaptureGrid.TabIndex = 1
        '
        'QuestionBox
        '
        Me.QuestionBox.Location = New System.Drawing.Point(169, 12)
        Me.QuestionBox.Name = "txtNombre"
        Me.QuestionBox.Size = New System.Drawing.Size(382, 20)
        Me.QuestionBox.TabIndex = 0
        Me.QuestionBox.Tag = "Nombre"
        '
        'QuestionLabel
        '
        Me.QuestionLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuestionLabel.Location = New System.Drawing.Point(19, 45)
        Me.QuestionLabel.Name = "lblReporteTexto"
        Me.QuestionLabel.Size = New System.Drawing.Size(160, 15)
        Me.QuestionLabel.TabIndex = 0
        Me.QuestionLabel.Text = "[Listas.Pregunta.Nombre.Texto]"
        Me.QuestionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Location = New System.Drawing.Point(3, 15)
        Me.HeaderLabel.Name = "lb"
        Me.HeaderLabel.Size = New System.Drawing.Size(160, 15)
        Me.HeaderLabel.TabIndex = 0
        Me.HeaderLabel.Text = "[Listas.Pregunta.Nombre.Texto]"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleToolStrip
        '
        Me.TitleToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TitleToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TitleToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.TitleToolStrip.Name = "tsConfig"
        Me.TitleToolStrip.ShowItemToolTips = False
        Me.TitleToolStrip.Size = New System.Drawing.Size(472, 25)
        Me.TitleToolStrip.TabIndex = 1
        '
        'frmPregunta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(652, 393)
        Me.Controls.Add(Me.MainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPregunta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ContentPanel7.ResumeLayout(False)
        Me.ContentPanel7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel7 As System.Windows.Forms.Panel
    Friend WithEvents QuestionBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents TitleToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CaptureGrid As objCaptura.Captura
    Friend WithEvents QuestionLabel As System.Windows.Forms.Label
End Class
