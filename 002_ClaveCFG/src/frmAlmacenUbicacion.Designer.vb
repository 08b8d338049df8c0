<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlmacenUbicacion
    Inherits frmDatos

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
        Me.ToolStrip_General = New System.Windows.Forms.ToolStrip()
        Me.pnlFichas = New System.Windows.Forms.Panel()
        Me.pnlComponentes = New System.Windows.Forms.Panel()
        Me.txt_DescripcionAlmacen = New System.Windows.Forms.TextBox()
        Me.lbl_DescripcionAlmacen = New System.Windows.Forms.Label()
        Me.pnlFichas.SuspendLayout()
        Me.pnlComponentes.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip_General
        '
        Me.ToolStrip_General.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip_General.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_General.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_General.Name = "ToolStrip_General"
        Me.ToolStrip_General.ShowItemToolTips = False
        Me.ToolStrip_General.Size = New System.Drawing.Size(560, 25)
        Me.ToolStrip_General.TabIndex = 5
        '
        'pnlFichas
        '
        Me.pnlFichas.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFichas.Controls.Add(Me.pnlComponentes)
        Me.pnlFichas.Location = New System.Drawing.Point(23, 83)
        Me.pnlFichas.Name = StringResolver.Decode(-2072616424)
        Me.pnlFichas.Size = New System.Drawing.Size(525, 52)
        Me.pnlFichas.TabIndex = 6
        '
        'pnlComponentes
        '
        Me.pnlComponentes.AutoScroll = True
        Me.pnlComponentes.BackColor = System.Drawing.SystemColors.Window
        Me.pnlComponentes.Controls.Add(Me.txt_DescripcionAlmacen)
        Me.pnlComponentes.Controls.Add(Me.lbl_DescripcionAlmacen)
        Me.pnlComponentes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlComponentes.Location = New System.Drawing.Point(0, 0)
        Me.pnlComponentes.Name = "pnlComponentes"
        Me.pnlComponentes.Size = New System.Drawing.Size(525, 52)
        Me.pnlComponentes.TabIndex = 0
        '
        'txt_DescripcionAlmacen
        '
        Me.txt_DescripcionAlmacen.Location = New System.Drawing.Point(169, 12)
        Me.txt_DescripcionAlmacen.Name = "txt_DescripcionAlmacen"
        Me.txt_DescripcionAlmacen.Size = New System.Drawing.Size(329, 20)
        Me.txt_DescripcionAlmacen.TabIndex = 0
        Me.txt_DescripcionAlmacen.Tag = "Descripcion"
        '
        'lbl_DescripcionAlmacen
        '
        Me.lbl_DescripcionAlmacen.Location = New System.Drawing.Point(3, 15)
        Me.lbl_DescripcionAlmacen.Name = "lbl_DescripcionAlmacen"
        Me.lbl_DescripcionAlmacen.Size = New System.Drawing.Size(160, 15)
        Me.lbl_DescripcionAlmacen.TabIndex = 0
        Me.lbl_DescripcionAlmacen.Text = "DESCRIPCION UBICACION"
        Me.lbl_DescripcionAlmacen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmAlmacenUbicacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(560, 202)
        Me.Controls.Add(Me.pnlFichas)
        Me.Controls.Add(Me.ToolStrip_General)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlmacenUbicacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.ToolStrip_General, 0)
        Me.Controls.SetChildIndex(Me.pnlFichas, 0)
        Me.pnlFichas.ResumeLayout(False)
        Me.pnlComponentes.ResumeLayout(False)
        Me.pnlComponentes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip_General As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlFichas As System.Windows.Forms.Panel
    Friend WithEvents pnlComponentes As System.Windows.Forms.Panel
    Friend WithEvents txt_DescripcionAlmacen As System.Windows.Forms.TextBox
    Friend WithEvents lbl_DescripcionAlmacen As System.Windows.Forms.Label
End Class
