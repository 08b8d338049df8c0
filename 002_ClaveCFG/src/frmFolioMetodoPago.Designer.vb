<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolioMetodoPago
    Inherits ClaveCFG.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlEnlace As System.Windows.Forms.Panel
    Friend WithEvents pnlControles As System.Windows.Forms.Panel
    Friend WithEvents tlsBotones As System.Windows.Forms.ToolStrip
    Friend WithEvents lblIdioma As System.Windows.Forms.Label
    Friend WithEvents CatalogoFiscal As DrataLor.ocxCatalogoFiscal

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlEnlace = New System.Windows.Forms.Panel()
        Me.pnlControles = New System.Windows.Forms.Panel()
        Me.CatalogoFiscal = New DrataLor.ocxCatalogoFiscal()
        Me.lblIdioma = New System.Windows.Forms.Label()
        Me.tlsBotones = New System.Windows.Forms.ToolStrip()
        Me.pnlEnlace.SuspendLayout()
        Me.pnlControles.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlEnlace
        '
        Me.pnlEnlace.BackColor = System.Drawing.SystemColors.Control
        Me.pnlEnlace.Controls.Add(Me.pnlControles)
        Me.pnlEnlace.Location = New System.Drawing.Point(94, 55)
        Me.pnlEnlace.Name = StringResolver.Decode(-2072616424)
        Me.pnlEnlace.Size = New System.Drawing.Size(499, 56)
        Me.pnlEnlace.TabIndex = 4
        '
        'pnlControles
        '
        Me.pnlControles.AutoScroll = True
        Me.pnlControles.BackColor = System.Drawing.SystemColors.Window
        Me.pnlControles.Controls.Add(Me.CatalogoFiscal)
        Me.pnlControles.Controls.Add(Me.lblIdioma)
        Me.pnlControles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControles.Location = New System.Drawing.Point(0, 0)
        Me.pnlControles.Name = "pnlControles"
        Me.pnlControles.Size = New System.Drawing.Size(499, 56)
        Me.pnlControles.TabIndex = 0
        '
        'CatalogoFiscal
        '
        Me.CatalogoFiscal.CodigoFiscal = String.Empty
        Me.CatalogoFiscal.Location = New System.Drawing.Point(170, 11)
        Me.CatalogoFiscal.Name = "CatalogoFiscal"
        Me.CatalogoFiscal.Size = New System.Drawing.Size(77, 20)
        Me.CatalogoFiscal.TabIndex = 0
        '
        'lblIdioma
        '
        Me.lblIdioma.Location = New System.Drawing.Point(3, 14)
        Me.lblIdioma.Name = "lblIdioma"
        Me.lblIdioma.Size = New System.Drawing.Size(160, 15)
        Me.lblIdioma.TabIndex = 2
        Me.lblIdioma.Text = "Buscar:"
        Me.lblIdioma.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tlsBotones
        '
        Me.tlsBotones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsBotones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsBotones.Location = New System.Drawing.Point(0, 27)
        Me.tlsBotones.Name = "tlsBotones"
        Me.tlsBotones.ShowItemToolTips = False
        Me.tlsBotones.Size = New System.Drawing.Size(593, 25)
        Me.tlsBotones.TabIndex = 5
        '
        'frmFolioMetodoPago
        '
        Me.ClientSize = New System.Drawing.Size(593, 132)
        Me.Controls.Add(Me.tlsBotones)
        Me.Controls.Add(Me.pnlEnlace)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFolioMetodoPago"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Controls.SetChildIndex(Me.pnlEnlace, 0)
        Me.Controls.SetChildIndex(Me.tlsBotones, 0)
        Me.pnlEnlace.ResumeLayout(False)
        Me.pnlControles.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
