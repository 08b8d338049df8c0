<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoUnidadFactor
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
        Me.Pnl_Datos = New System.Windows.Forms.Panel()
        Me.PnlContenido = New System.Windows.Forms.Panel()
        Me.TxtAbreviatura = New System.Windows.Forms.TextBox()
        Me.LblTitulo = New System.Windows.Forms.Label()
        Me.TxtNombre = New System.Windows.Forms.TextBox()
        Me.LblTexto = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.LblCodigo = New System.Windows.Forms.Label()
        Me.TBSuperior = New System.Windows.Forms.ToolStrip()
        Me.LblLblAbreviatura = New System.Windows.Forms.Label()
        Me.CodigoFiscal = New DrataLor.ocxCatalogoFiscal()
        Me.Pnl_Datos.SuspendLayout()
        Me.PnlContenido.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pnl_Datos
        '
        Me.Pnl_Datos.BackColor = System.Drawing.SystemColors.Control
        Me.Pnl_Datos.Controls.Add(Me.PnlContenido)
        Me.Pnl_Datos.Location = New System.Drawing.Point(12, 64)
        Me.Pnl_Datos.Name = StringResolver.Decode(-2072616424)
        Me.Pnl_Datos.Size = New System.Drawing.Size(587, 120)
        Me.Pnl_Datos.TabIndex = 0
        '
        'PnlContenido
        '
        Me.PnlContenido.AutoScroll = True
        Me.PnlContenido.BackColor = System.Drawing.SystemColors.Window
        Me.PnlContenido.Controls.Add(Me.CodigoFiscal)
        Me.PnlContenido.Controls.Add(Me.TxtAbreviatura)
        Me.PnlContenido.Controls.Add(Me.LblTitulo)
        Me.PnlContenido.Controls.Add(Me.TxtNombre)
        Me.PnlContenido.Controls.Add(Me.LblTexto)
        Me.PnlContenido.Controls.Add(Me.LblLblAbreviatura)
        Me.PnlContenido.Controls.Add(Me.TxtCodigo)
        Me.PnlContenido.Controls.Add(Me.LblCodigo)
        Me.PnlContenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlContenido.Location = New System.Drawing.Point(0, 0)
        Me.PnlContenido.Name = "PnlContenido"
        Me.PnlContenido.Size = New System.Drawing.Size(587, 120)
        Me.PnlContenido.TabIndex = 0
        '
        'TxtAbreviatura
        '
        Me.TxtAbreviatura.Location = New System.Drawing.Point(169, 90)
        Me.TxtAbreviatura.Name = "TxtAbreviatura"
        Me.TxtAbreviatura.Size = New System.Drawing.Size(84, 20)
        Me.TxtAbreviatura.TabIndex = 3
        Me.TxtAbreviatura.Tag = "003|"
        '
        'LblTitulo
        '
        Me.LblTitulo.Location = New System.Drawing.Point(3, 93)
        Me.LblTitulo.Name = "LblTitulo"
        Me.LblTitulo.Size = New System.Drawing.Size(160, 15)
        Me.LblTitulo.TabIndex = 0
        Me.LblTitulo.Text = "TITULO"
        Me.LblTitulo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtNombre
        '
        Me.TxtNombre.Location = New System.Drawing.Point(169, 64)
        Me.TxtNombre.Name = "TxtNombre"
        Me.TxtNombre.Size = New System.Drawing.Size(339, 20)
        Me.TxtNombre.TabIndex = 2
        Me.TxtNombre.Tag = "004|"
        '
        'LblTexto
        '
        Me.LblTexto.Location = New System.Drawing.Point(3, 67)
        Me.LblTexto.Name = "LblTexto"
        Me.LblTexto.Size = New System.Drawing.Size(160, 15)
        Me.LblTexto.TabIndex = 0
        Me.LblTexto.Text = "TEXTO"
        Me.LblTexto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtCodigo
        '
        Me.TxtCodigo.Location = New System.Drawing.Point(169, 12)
        Me.TxtCodigo.Name = "TxtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(84, 20)
        Me.TxtCodigo.TabIndex = 0
        Me.TxtCodigo.Tag = "001|"
        '
        'LblCodigo
        '
        Me.LblCodigo.Location = New System.Drawing.Point(3, 15)
        Me.LblCodigo.Name = "LblCodigo"
        Me.LblCodigo.Size = New System.Drawing.Size(160, 15)
        Me.LblCodigo.TabIndex = 0
        Me.LblCodigo.Text = "CODIGO"
        Me.LblCodigo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TBSuperior
        '
        Me.TBSuperior.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TBSuperior.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TBSuperior.Location = New System.Drawing.Point(0, 27)
        Me.TBSuperior.Name = "TBSuperior"
        Me.TBSuperior.ShowItemToolTips = False
        Me.TBSuperior.Size = New System.Drawing.Size(621, 25)
        Me.TBSuperior.TabIndex = 3
        '
        'LblLblAbreviatura
        '
        Me.LblLblAbreviatura.Location = New System.Drawing.Point(3, 41)
        Me.LblLblAbreviatura.Name = "LblLblAbreviatura"
        Me.LblLblAbreviatura.Size = New System.Drawing.Size(160, 15)
        Me.LblLblAbreviatura.TabIndex = 0
        Me.LblLblAbreviatura.Text = "CODIGO_FISCAL"
        Me.LblLblAbreviatura.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodigoFiscal
        '
        Me.CodigoFiscal.CodigoFiscal = String.Empty
        Me.CodigoFiscal.Location = New System.Drawing.Point(169, 38)
        Me.CodigoFiscal.Name = "CodigoFiscal"
        Me.CodigoFiscal.Size = New System.Drawing.Size(77, 20)
        Me.CodigoFiscal.TabIndex = 1
        '
        'frmTipoUnidadFactor
        '
        Me.ClientSize = New System.Drawing.Size(621, 196)
        Me.Controls.Add(Me.TBSuperior)
        Me.Controls.Add(Me.Pnl_Datos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTipoUnidadFactor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.Pnl_Datos, 0)
        Me.Controls.SetChildIndex(Me.TBSuperior, 0)
        Me.Pnl_Datos.ResumeLayout(False)
        Me.PnlContenido.ResumeLayout(False)
        Me.PnlContenido.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Pnl_Datos As System.Windows.Forms.Panel
    Friend WithEvents PnlContenido As System.Windows.Forms.Panel
    Friend WithEvents TxtAbreviatura As System.Windows.Forms.TextBox
    Friend WithEvents TxtNombre As System.Windows.Forms.TextBox
    Friend WithEvents LblCodigo As System.Windows.Forms.Label
    Friend WithEvents TxtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents LblTexto As System.Windows.Forms.Label
    Friend WithEvents TBSuperior As System.Windows.Forms.ToolStrip
    Friend WithEvents CodigoFiscal As DrataLor.ocxCatalogoFiscal
    Friend WithEvents LblLblAbreviatura As System.Windows.Forms.Label
    Friend WithEvents LblTitulo As System.Windows.Forms.Label
End Class
