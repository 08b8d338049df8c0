<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoContador
    Inherits ClaveCFG.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FramePanel = New System.Windows.Forms.Panel
        Me.ContentPanel9 = New System.Windows.Forms.Panel
        Me.TypeComboBox = New System.Windows.Forms.ComboBox
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.FirstCheckBox = New System.Windows.Forms.CheckBox
        Me.ThirdCheckBox = New System.Windows.Forms.CheckBox
        Me.HiddenCheckBox = New System.Windows.Forms.CheckBox
        Me.SecondaryCheckBox = New System.Windows.Forms.CheckBox
        Me.CommentTextBox = New System.Windows.Forms.TextBox
        Me.CommentLabel = New System.Windows.Forms.Label
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.FramePanel.SuspendLayout()
        Me.ContentPanel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'FramePanel
        '
        Me.FramePanel.BackColor = System.Drawing.SystemColors.Control
        Me.FramePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FramePanel.Controls.Add(Me.ContentPanel9)
        Me.FramePanel.Location = New System.Drawing.Point(95, 77)
        Me.FramePanel.Name = StringResolver.Decode(-2072616424)
        Me.FramePanel.Size = New System.Drawing.Size(587, 238)
        Me.FramePanel.TabIndex = 2
        '
        'ContentPanel9
        '
        Me.ContentPanel9.AutoScroll = True
        Me.ContentPanel9.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel9.Controls.Add(Me.TypeComboBox)
        Me.ContentPanel9.Controls.Add(Me.TypeLabel)
        Me.ContentPanel9.Controls.Add(Me.FirstCheckBox)
        Me.ContentPanel9.Controls.Add(Me.ThirdCheckBox)
        Me.ContentPanel9.Controls.Add(Me.HiddenCheckBox)
        Me.ContentPanel9.Controls.Add(Me.SecondaryCheckBox)
        Me.ContentPanel9.Controls.Add(Me.CommentTextBox)
        Me.ContentPanel9.Controls.Add(Me.CommentLabel)
        Me.ContentPanel9.Controls.Add(Me.CodeTextBox)
        Me.ContentPanel9.Controls.Add(Me.CodeLabel)
        Me.ContentPanel9.Controls.Add(Me.DescriptionTextBox)
        Me.ContentPanel9.Controls.Add(Me.DescriptionLabel)
        Me.ContentPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel9.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel9.Name = "ContentPanel9"
        Me.ContentPanel9.Size = New System.Drawing.Size(585, 236)
        Me.ContentPanel9.TabIndex = 0
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(210, 160)
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.Size = New System.Drawing.Size(289, 21)
        Me.TypeComboBox.TabIndex = 7
        Me.TypeComboBox.Tag = "[NombreCampo=TPM_Visualizacion][Tabla=TiposModulos][Dato=Caracteres][Tamano=50" & _
            "][Columna=Opcion2][Obligatorio=0][Numerico=0][TipoDatoMarcador=Lista]"
        '
        'TypeLabel
        '
        Me.TypeLabel.Location = New System.Drawing.Point(44, 163)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(160, 15)
        Me.TypeLabel.TabIndex = 8
        Me.TypeLabel.Text = "Visualización:"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstCheckBox
        '
        Me.FirstCheckBox.AutoSize = True
        Me.FirstCheckBox.Location = New System.Drawing.Point(210, 39)
        Me.FirstCheckBox.Name = "FirstCheckBox"
        Me.FirstCheckBox.Size = New System.Drawing.Size(139, 17)
        Me.FirstCheckBox.TabIndex = 1
        Me.FirstCheckBox.Tag = "[NombreCampo=TPM_Checked][Tabla=TiposModulos][Dato=LogicoEntero][Tamano=0][Colu" & _
            "mna=Checked][Columna2=Opcion1][Obligatorio=0][Numerico=0]"
        Me.FirstCheckBox.Text = "Vincular a un módulo"
        Me.FirstCheckBox.UseVisualStyleBackColor = True
        '
        'ThirdCheckBox
        '
        Me.ThirdCheckBox.AutoSize = True
        Me.ThirdCheckBox.Location = New System.Drawing.Point(210, 85)
        Me.ThirdCheckBox.Name = "ThirdCheckBox"
        Me.ThirdCheckBox.Size = New System.Drawing.Size(322, 17)
        Me.ThirdCheckBox.TabIndex = 4
        Me.ThirdCheckBox.Tag = "[NombreCampo=TPM_TieneValores][Tabla=TiposModulos][Dato=LogicoEntero][Tamano=0]" & _
            "[Columna=TieneValores][Obligatorio=0][Numerico=0]"
        Me.ThirdCheckBox.Text = "Permitir que el contador pueda tener diferentes valores"
        Me.ThirdCheckBox.UseVisualStyleBackColor = True
        '
        'HiddenCheckBox
        '
        Me.HiddenCheckBox.AutoSize = True
        Me.HiddenCheckBox.Location = New System.Drawing.Point(210, 193)
        Me.HiddenCheckBox.Name = "HiddenCheckBox"
        Me.HiddenCheckBox.Size = New System.Drawing.Size(222, 17)
        Me.HiddenCheckBox.TabIndex = 3
        Me.HiddenCheckBox.Tag = "[NombreCampo=TPM_VariosRes][Tabla=TiposModulos][Dato=LogicoEntero][Tamano=0][Col" & _
            "umna=VariosRes][Columna2=Opcion2][Obligatorio=0][Numerico=0]"
        Me.HiddenCheckBox.Text = "Permitir registros con varios resultados"
        Me.HiddenCheckBox.UseVisualStyleBackColor = True
        Me.HiddenCheckBox.Visible = False
        '
        'SecondaryCheckBox
        '
        Me.SecondaryCheckBox.AutoSize = True
        Me.SecondaryCheckBox.Location = New System.Drawing.Point(210, 62)
        Me.SecondaryCheckBox.Name = "SecondaryCheckBox"
        Me.SecondaryCheckBox.Size = New System.Drawing.Size(299, 17)
        Me.SecondaryCheckBox.TabIndex = 2
        Me.SecondaryCheckBox.Tag = "[NombreCampo=TPM_Numeracion][Tabla=TiposModulos][Dato=LogicoEntero][Tamano=0][Co" & _
            "lumna=Numeracion][Obligatorio=0][Numerico=0]"
        Me.SecondaryCheckBox.Text = "Utilizar una numeración correlativa para los registros"
        Me.SecondaryCheckBox.UseVisualStyleBackColor = True
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Location = New System.Drawing.Point(210, 134)
        Me.CommentTextBox.Name = "CommentTextBox"
        Me.CommentTextBox.Size = New System.Drawing.Size(339, 20)
        Me.CommentTextBox.TabIndex = 6
        Me.CommentTextBox.Tag = "[NombreCampo=TPM_Extension][Tabla=TiposModulos][Dato=Caracteres][Tamano=0][Colu" & _
            "mna=Extension][Obligatorio=0][Numerico=0]"
        '
        'CommentLabel
        '
        Me.CommentLabel.Location = New System.Drawing.Point(3, 136)
        Me.CommentLabel.Name = "CommentLabel"
        Me.CommentLabel.Size = New System.Drawing.Size(201, 13)
        Me.CommentLabel.TabIndex = 0
        Me.CommentLabel.Text = "Incrementar de:"
        Me.CommentLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(210, 108)
        Me.CodeTextBox.Name = "CodeTextBox"
        Me.CodeTextBox.Size = New System.Drawing.Size(152, 20)
        Me.CodeTextBox.TabIndex = 5
        Me.CodeTextBox.Tag = "[NombreCampo=TPM_Prefijo][Tabla=TiposModulos][Dato=Caracteres][Tamano=0][Column" & _
            "a=Prefijo][Obligatorio=0][Numerico=0]"
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(3, 110)
        Me.CodeLabel.Name = "CodeLabel"
        Me.CodeLabel.Size = New System.Drawing.Size(201, 13)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = "Prefijo:"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(210, 13)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(339, 20)
        Me.DescriptionTextBox.TabIndex = 0
        Me.DescriptionTextBox.Tag = "[NombreCampo=TPM_Nombre][Tabla=TiposModulos][Dato=Caracteres][Tamano=50][Requer" & _
            "ido][Columna=Nombre][Columna2=Nombre][CampoAuxiliar=Si][Obligatorio=0][Numerico" & _
            "=0]"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 15)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(201, 13)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "Nombre:"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(676, 25)
        Me.ToolStrip.TabIndex = 3
        '
        'frmTipoContador
        '
        Me.ClientSize = New System.Drawing.Size(676, 317)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.FramePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTipoContador"
        Me.Controls.SetChildIndex(Me.FramePanel, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip, 0)
        Me.FramePanel.ResumeLayout(False)
        Me.ContentPanel9.ResumeLayout(False)
        Me.ContentPanel9.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FramePanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel9 As System.Windows.Forms.Panel
    Friend WithEvents SecondaryCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents FirstCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentLabel As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
End Class
