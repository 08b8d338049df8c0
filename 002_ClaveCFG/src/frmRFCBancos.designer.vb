<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRFCBancos
    Inherits ClaveCFG.frmDatos

    'Descripción general de Dispose reemplaza al Dispose de la clase base Form.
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
        Me.TitleBar = New System.Windows.Forms.ToolStrip()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel8 = New System.Windows.Forms.Panel()
        Me.DescriptionBox = New System.Windows.Forms.TextBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.AccountNumberBox = New System.Windows.Forms.TextBox()
        Me.AccountNumberLabel = New System.Windows.Forms.Label()
        Me.BankNameBox = New System.Windows.Forms.TextBox()
        Me.BankNameLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel.SuspendLayout()
        Me.ContentPanel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleBar
        '
        Me.TitleBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TitleBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TitleBar.Location = New System.Drawing.Point(0, 27)
        Me.TitleBar.Name = "toolStrip1"
        Me.TitleBar.ShowItemToolTips = False
        Me.TitleBar.Size = New System.Drawing.Size(709, 25)
        Me.TitleBar.TabIndex = 108
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.SystemColors.Control
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.ContentPanel8)
        Me.HeaderPanel.Location = New System.Drawing.Point(90, 62)
        Me.HeaderPanel.Name = StringResolver.Decode(-2072616424)
        Me.HeaderPanel.Size = New System.Drawing.Size(596, 178)
        Me.HeaderPanel.TabIndex = 0
        '
        'ContentPanel8
        '
        Me.ContentPanel8.AutoScroll = True
        Me.ContentPanel8.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel8.Controls.Add(Me.DescriptionBox)
        Me.ContentPanel8.Controls.Add(Me.DescriptionLabel)
        Me.ContentPanel8.Controls.Add(Me.AccountNumberBox)
        Me.ContentPanel8.Controls.Add(Me.AccountNumberLabel)
        Me.ContentPanel8.Controls.Add(Me.BankNameBox)
        Me.ContentPanel8.Controls.Add(Me.BankNameLabel)
        Me.ContentPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel8.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel8.Name = "pnlContenidos"
        Me.ContentPanel8.Size = New System.Drawing.Size(594, 176)
        Me.ContentPanel8.TabIndex = 0
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Location = New System.Drawing.Point(186, 32)
        Me.DescriptionBox.Name = "txtContenido_1"
        Me.DescriptionBox.Size = New System.Drawing.Size(339, 20)
        Me.DescriptionBox.TabIndex = 1
        Me.DescriptionBox.Tag = "txtContenido_1"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 35)
        Me.DescriptionLabel.Name = "lblContenido_1"
        Me.DescriptionLabel.Size = New System.Drawing.Size(172, 20)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "Nombre"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AccountNumberBox
        '
        Me.AccountNumberBox.Location = New System.Drawing.Point(186, 58)
        Me.AccountNumberBox.Name = "txtContenido_2"
        Me.AccountNumberBox.Size = New System.Drawing.Size(171, 20)
        Me.AccountNumberBox.TabIndex = 2
        Me.AccountNumberBox.Tag = "txtContenido_2"
        '
        'AccountNumberLabel
        '
        Me.AccountNumberLabel.Location = New System.Drawing.Point(5, 61)
        Me.AccountNumberLabel.Name = "lblContenido_2"
        Me.AccountNumberLabel.Size = New System.Drawing.Size(175, 13)
        Me.AccountNumberLabel.TabIndex = 0
        Me.AccountNumberLabel.Text = "RFC de la Cuenta"
        Me.AccountNumberLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BankNameBox
        '
        Me.BankNameBox.Location = New System.Drawing.Point(186, 6)
        Me.BankNameBox.Name = "txtContenido_3"
        Me.BankNameBox.Size = New System.Drawing.Size(141, 20)
        Me.BankNameBox.TabIndex = 0
        Me.BankNameBox.Tag = "txtContenido_3"
        '
        'BankNameLabel
        '
        Me.BankNameLabel.Location = New System.Drawing.Point(5, 9)
        Me.BankNameLabel.Name = "lblContenido_3"
        Me.BankNameLabel.Size = New System.Drawing.Size(175, 13)
        Me.BankNameLabel.TabIndex = 0
        Me.BankNameLabel.Text = "RFC del Banco"
        Me.BankNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmRFCBancos
        '
        Me.ClientSize = New System.Drawing.Size(709, 218)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.TitleBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRFCBancos"
        Me.Controls.SetChildIndex(Me.TitleBar, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.HeaderPanel.ResumeLayout(False)
        Me.ContentPanel8.ResumeLayout(False)
        Me.ContentPanel8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleBar As System.Windows.Forms.ToolStrip
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel8 As System.Windows.Forms.Panel
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents AccountNumberBox As System.Windows.Forms.TextBox
    Friend WithEvents AccountNumberLabel As System.Windows.Forms.Label
    Friend WithEvents BankNameBox As System.Windows.Forms.TextBox
    Friend WithEvents BankNameLabel As System.Windows.Forms.Label
End Class
