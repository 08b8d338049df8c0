<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTipoUnidad
    Inherits ClaveCFG.frmDatos

    'Descartar reemplazos de formulario para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.OuterPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel11 = New System.Windows.Forms.Panel()
        Me.HiddenRadio = New System.Windows.Forms.RadioButton()
        Me.TipoGroup = New System.Windows.Forms.GroupBox()
        Me.SecondaryRadio = New System.Windows.Forms.RadioButton()
        Me.PrimaryRadio = New System.Windows.Forms.RadioButton()
        Me.InactiveRadio = New System.Windows.Forms.RadioButton()
        Me.OptionCheck = New System.Windows.Forms.CheckBox()
        Me.NombreTextBox = New System.Windows.Forms.TextBox()
        Me.NombreLabel = New System.Windows.Forms.Label()
        Me.MenuToolStrip = New System.Windows.Forms.ToolStrip()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.DataEditor = New UnitFactorListForm()
        Me.OuterPanel.SuspendLayout()
        Me.ContentPanel11.SuspendLayout()
        Me.TipoGroup.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterPanel
        '
        Me.OuterPanel.BackColor = System.Drawing.SystemColors.Control
        Me.OuterPanel.Controls.Add(Me.ContentPanel11)
        Me.OuterPanel.Location = New System.Drawing.Point(73, 83)
        Me.OuterPanel.Name = StringResolver.Decode(-2072616424)
        Me.OuterPanel.Size = New System.Drawing.Size(587, 157)
        Me.OuterPanel.TabIndex = 1
        '
        'ContentPanel11
        '
        Me.ContentPanel11.AutoScroll = True
        Me.ContentPanel11.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel11.Controls.Add(Me.HiddenRadio)
        Me.ContentPanel11.Controls.Add(Me.TipoGroup)
        Me.ContentPanel11.Controls.Add(Me.InactiveRadio)
        Me.ContentPanel11.Controls.Add(Me.OptionCheck)
        Me.ContentPanel11.Controls.Add(Me.NombreTextBox)
        Me.ContentPanel11.Controls.Add(Me.NombreLabel)
        Me.ContentPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel11.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel11.Name = "Panel3"
        Me.ContentPanel11.Size = New System.Drawing.Size(587, 157)
        Me.ContentPanel11.TabIndex = 0
        '
        'HiddenRadio
        '
        Me.HiddenRadio.AutoSize = True
        Me.HiddenRadio.Location = New System.Drawing.Point(424, 100)
        Me.HiddenRadio.Name = "rbRegion"
        Me.HiddenRadio.Size = New System.Drawing.Size(84, 17)
        Me.HiddenRadio.TabIndex = 2
        Me.HiddenRadio.TabStop = True
        Me.HiddenRadio.Text = "RadioButton5"
        Me.HiddenRadio.UseVisualStyleBackColor = True
        Me.HiddenRadio.Visible = False
        '
        'TipoGroup
        '
        Me.TipoGroup.Controls.Add(Me.SecondaryRadio)
        Me.TipoGroup.Controls.Add(Me.PrimaryRadio)
        Me.TipoGroup.Location = New System.Drawing.Point(169, 62)
        Me.TipoGroup.Name = "GroupBox1"
        Me.TipoGroup.Size = New System.Drawing.Size(200, 67)
        Me.TipoGroup.TabIndex = 2
        Me.TipoGroup.TabStop = False
        Me.TipoGroup.Tag = "400111792"
        '
        'SecondaryRadio
        '
        Me.SecondaryRadio.AutoSize = True
        Me.SecondaryRadio.Location = New System.Drawing.Point(6, 39)
        Me.SecondaryRadio.Name = "rbLocalidad"
        Me.SecondaryRadio.Size = New System.Drawing.Size(63, 17)
        Me.SecondaryRadio.TabIndex = 1
        Me.SecondaryRadio.TabStop = True
        Me.SecondaryRadio.Text = "Colonia"
        Me.SecondaryRadio.UseVisualStyleBackColor = True
        '
        'PrimaryRadio
        '
        Me.PrimaryRadio.AutoSize = True
        Me.PrimaryRadio.Location = New System.Drawing.Point(6, 16)
        Me.PrimaryRadio.Name = "rbRegion"
        Me.PrimaryRadio.Size = New System.Drawing.Size(68, 17)
        Me.PrimaryRadio.TabIndex = 0
        Me.PrimaryRadio.TabStop = True
        Me.PrimaryRadio.Text = "Latitud N"
        Me.PrimaryRadio.UseVisualStyleBackColor = True
        '
        'InactiveRadio
        '
        Me.InactiveRadio.AutoSize = True
        Me.InactiveRadio.Location = New System.Drawing.Point(426, 123)
        Me.InactiveRadio.Name = "rbAgrupacion"
        Me.InactiveRadio.Size = New System.Drawing.Size(65, 17)
        Me.InactiveRadio.TabIndex = 2
        Me.InactiveRadio.TabStop = True
        Me.InactiveRadio.Text = "Series"
        Me.InactiveRadio.UseVisualStyleBackColor = True
        Me.InactiveRadio.Visible = False
        '
        'OptionCheck
        '
        Me.OptionCheck.AutoSize = True
        Me.OptionCheck.Location = New System.Drawing.Point(169, 39)
        Me.OptionCheck.Name = "rbEstado"
        Me.OptionCheck.Size = New System.Drawing.Size(147, 17)
        Me.OptionCheck.TabIndex = 1
        Me.OptionCheck.Tag = "191"
        Me.OptionCheck.Text = "1984192"
        Me.OptionCheck.UseVisualStyleBackColor = True
        '
        'NombreTextBox
        '
        Me.NombreTextBox.Location = New System.Drawing.Point(169, 12)
        Me.NombreTextBox.Name = "rbMunicipio"
        Me.NombreTextBox.Size = New System.Drawing.Size(339, 20)
        Me.NombreTextBox.TabIndex = 0
        Me.NombreTextBox.Tag = "62"
        '
        'NombreLabel
        '
        Me.NombreLabel.Location = New System.Drawing.Point(3, 15)
        Me.NombreLabel.Name = "rbMunicipio"
        Me.NombreLabel.Size = New System.Drawing.Size(160, 15)
        Me.NombreLabel.TabIndex = 0
        Me.NombreLabel.Text = "1565503 (clave)"
        Me.NombreLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MenuToolStrip
        '
        Me.MenuToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MenuToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.MenuToolStrip.Name = "ToolStrip2"
        Me.MenuToolStrip.ShowItemToolTips = False
        Me.MenuToolStrip.Size = New System.Drawing.Size(626, 25)
        Me.MenuToolStrip.TabIndex = 3
        '
        'BottomPanel
        '
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomPanel.Controls.Add(Me.DataEditor)
        Me.BottomPanel.Location = New System.Drawing.Point(317, 246)
        Me.BottomPanel.Name = StringResolver.Decode(-2072617860)
        Me.BottomPanel.Size = New System.Drawing.Size(200, 100)
        Me.BottomPanel.TabIndex = 4
        '
        'DataEditor
        '
        Me.DataEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataEditor.Location = New System.Drawing.Point(10, 10)
        Me.DataEditor.Name = "GridOrdenEnvioCompra"
        Me.DataEditor.Size = New System.Drawing.Size(178, 78)
        Me.DataEditor.TabIndex = 0
        '
        'frmTipoUnidad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(626, 271)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.MenuToolStrip)
        Me.Controls.Add(Me.OuterPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLocalidad"
        Me.Controls.SetChildIndex(Me.OuterPanel, 0)
        Me.Controls.SetChildIndex(Me.MenuToolStrip, 0)
        Me.Controls.SetChildIndex(Me.BottomPanel, 0)
        Me.OuterPanel.ResumeLayout(False)
        Me.ContentPanel11.ResumeLayout(False)
        Me.ContentPanel11.PerformLayout()
        Me.TipoGroup.ResumeLayout(False)
        Me.TipoGroup.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OuterPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel11 As System.Windows.Forms.Panel
    Friend WithEvents NombreLabel As System.Windows.Forms.Label
    Friend WithEvents TipoGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PrimaryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents OptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents InactiveRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondaryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NombreTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HiddenRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MenuToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents DataEditor As UnitFactorListForm
End Class
