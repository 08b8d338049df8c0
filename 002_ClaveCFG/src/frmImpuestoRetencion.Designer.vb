<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpuestoRetencion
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

    Friend WithEvents pnPrincipal As System.Windows.Forms.Panel
    Friend WithEvents pnControles As System.Windows.Forms.Panel
    Friend WithEvents txtPorcentaje As System.Windows.Forms.TextBox
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents chkActivo As System.Windows.Forms.CheckBox
    Friend WithEvents tsBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents ocxCatalogoFiscal As DrataLor.ocxCatalogoFiscal

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnPrincipal = New System.Windows.Forms.Panel()
        Me.pnControles = New System.Windows.Forms.Panel()
        Me.chkActivo = New System.Windows.Forms.CheckBox()
        Me.txtPorcentaje = New System.Windows.Forms.TextBox()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.tsBarra = New System.Windows.Forms.ToolStrip()
        Me.ocxCatalogoFiscal = New DrataLor.ocxCatalogoFiscal()
        Me.pnPrincipal.SuspendLayout()
        Me.pnControles.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnPrincipal
        '
        Me.pnPrincipal.BackColor = System.Drawing.SystemColors.Control
        Me.pnPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnPrincipal.Controls.Add(Me.pnControles)
        Me.pnPrincipal.Location = New System.Drawing.Point(5, 46)
        Me.pnPrincipal.Name = StringResolver.Decode(-2072616424)
        Me.pnPrincipal.Size = New System.Drawing.Size(677, 134)
        Me.pnPrincipal.TabIndex = 1
        '
        'pnControles
        '
        Me.pnControles.AutoScroll = True
        Me.pnControles.BackColor = System.Drawing.SystemColors.Window
        Me.pnControles.Controls.Add(Me.ocxCatalogoFiscal)
        Me.pnControles.Controls.Add(Me.chkActivo)
        Me.pnControles.Controls.Add(Me.txtPorcentaje)
        Me.pnControles.Controls.Add(Me.lbl3)
        Me.pnControles.Controls.Add(Me.lbl2)
        Me.pnControles.Controls.Add(Me.lbl1)
        Me.pnControles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnControles.Location = New System.Drawing.Point(0, 0)
        Me.pnControles.Name = "pnControles"
        Me.pnControles.Size = New System.Drawing.Size(675, 132)
        Me.pnControles.TabIndex = 0
        '
        'chkActivo
        '
        Me.chkActivo.AutoSize = True
        Me.chkActivo.Location = New System.Drawing.Point(169, 65)
        Me.chkActivo.Name = "chkActivo"
        Me.chkActivo.Size = New System.Drawing.Size(101, 17)
        Me.chkActivo.TabIndex = 2
        Me.chkActivo.Tag = "Activo"
        Me.chkActivo.Text = "Activo en ventas"
        Me.chkActivo.UseVisualStyleBackColor = True
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Location = New System.Drawing.Point(169, 38)
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(57, 20)
        Me.txtPorcentaje.TabIndex = 1
        Me.txtPorcentaje.Tag = "Porcentaje"
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Location = New System.Drawing.Point(226, 41)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(15, 13)
        Me.lbl3.TabIndex = 0
        Me.lbl3.Text = "%"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(3, 41)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(160, 15)
        Me.lbl2.TabIndex = 0
        Me.lbl2.Text = "Porcentaje de retención:"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(3, 15)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(160, 15)
        Me.lbl1.TabIndex = 0
        Me.lbl1.Text = "Concepto:"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tsBarra
        '
        Me.tsBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsBarra.Location = New System.Drawing.Point(0, 27)
        Me.tsBarra.Name = "tsBarra"
        Me.tsBarra.ShowItemToolTips = False
        Me.tsBarra.Size = New System.Drawing.Size(411, 25)
        Me.tsBarra.TabIndex = 3
        '
        'ocxCatalogoFiscal
        '
        Me.ocxCatalogoFiscal.CodigoFiscal = String.Empty
        Me.ocxCatalogoFiscal.Location = New System.Drawing.Point(169, 12)
        Me.ocxCatalogoFiscal.Name = "ocxCatalogoFiscal"
        Me.ocxCatalogoFiscal.Size = New System.Drawing.Size(77, 20)
        Me.ocxCatalogoFiscal.TabIndex = 0
        '
        'frmImpuestoRetencion
        '
        Me.ClientSize = New System.Drawing.Size(411, 197)
        Me.Controls.Add(Me.pnPrincipal)
        Me.Controls.Add(Me.tsBarra)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmImpuestoRetencion"
        Me.Controls.SetChildIndex(Me.tsBarra, 0)
        Me.Controls.SetChildIndex(Me.pnPrincipal, 0)
        Me.pnPrincipal.ResumeLayout(False)
        Me.pnControles.ResumeLayout(False)
        Me.pnControles.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
