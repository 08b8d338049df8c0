<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alTipoCambio
    Inherits Fenleza.frmDatos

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
        Me.PnlContenedor = New System.Windows.Forms.Panel()
        Me.PnlDetalle = New System.Windows.Forms.Panel()
        Me.CtlMostrarMoneda = New DrataLor.ocxMostrarMoneda()
        Me.LblEtiquetaValor = New System.Windows.Forms.Label()
        Me.TxtTipoCambio = New System.Windows.Forms.TextBox()
        Me.LblUsuario = New System.Windows.Forms.Label()
        Me.LblEtiquetaUsuario = New System.Windows.Forms.Label()
        Me.LblFecha = New System.Windows.Forms.Label()
        Me.LblEtiquetaFecha = New System.Windows.Forms.Label()
        Me.LblEtiquetaNombreMoneda = New System.Windows.Forms.Label()
        Me.TlsTitulo = New System.Windows.Forms.ToolStrip()
        Me.PnlContenedor.SuspendLayout()
        Me.PnlDetalle.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlContenedor
        '
        Me.PnlContenedor.BackColor = System.Drawing.SystemColors.Control
        Me.PnlContenedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlContenedor.Controls.Add(Me.PnlDetalle)
        Me.PnlContenedor.Location = New System.Drawing.Point(27, 65)
        Me.PnlContenedor.Name = StringDecoder.GetString(-943684543)
        Me.PnlContenedor.Size = New System.Drawing.Size(578, 151)
        Me.PnlContenedor.TabIndex = 8
        Me.PnlContenedor.Visible = False
        '
        'PnlDetalle
        '
        Me.PnlDetalle.AutoScroll = True
        Me.PnlDetalle.BackColor = System.Drawing.SystemColors.Window
        Me.PnlDetalle.Controls.Add(Me.CtlMostrarMoneda)
        Me.PnlDetalle.Controls.Add(Me.LblEtiquetaValor)
        Me.PnlDetalle.Controls.Add(Me.TxtTipoCambio)
        Me.PnlDetalle.Controls.Add(Me.LblUsuario)
        Me.PnlDetalle.Controls.Add(Me.LblEtiquetaUsuario)
        Me.PnlDetalle.Controls.Add(Me.LblFecha)
        Me.PnlDetalle.Controls.Add(Me.LblEtiquetaFecha)
        Me.PnlDetalle.Controls.Add(Me.LblEtiquetaNombreMoneda)
        Me.PnlDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlDetalle.Location = New System.Drawing.Point(0, 0)
        Me.PnlDetalle.Name = "Lp_Ficha"
        Me.PnlDetalle.Size = New System.Drawing.Size(576, 149)
        Me.PnlDetalle.TabIndex = 0
        '
        'CtlMostrarMoneda
        '
        Me.CtlMostrarMoneda.BackColor = System.Drawing.Color.Transparent
        Me.CtlMostrarMoneda.Location = New System.Drawing.Point(172, 37)
        Me.CtlMostrarMoneda.Name = "_Tipo_de_cambio"
        Me.CtlMostrarMoneda.Size = New System.Drawing.Size(326, 20)
        Me.CtlMostrarMoneda.TabIndex = 0
        '
        'LblEtiquetaValor
        '
        Me.LblEtiquetaValor.Location = New System.Drawing.Point(3, 66)
        Me.LblEtiquetaValor.Name = "lwo"
        Me.LblEtiquetaValor.Size = New System.Drawing.Size(160, 15)
        Me.LblEtiquetaValor.TabIndex = 0
        Me.LblEtiquetaValor.Text = "Tipo de cambio (MXN)"
        Me.LblEtiquetaValor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtTipoCambio
        '
        Me.TxtTipoCambio.Location = New System.Drawing.Point(172, 63)
        Me.TxtTipoCambio.Name = "Texto_Tipo_Cambio"
        Me.TxtTipoCambio.Size = New System.Drawing.Size(108, 20)
        Me.TxtTipoCambio.TabIndex = 1
        Me.TxtTipoCambio.Tag = "Tipo de cambio"
        '
        'LblUsuario
        '
        Me.LblUsuario.AutoSize = True
        Me.LblUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUsuario.Location = New System.Drawing.Point(169, 91)
        Me.LblUsuario.Name = "lwl"
        Me.LblUsuario.Size = New System.Drawing.Size(75, 13)
        Me.LblUsuario.TabIndex = 0
        Me.LblUsuario.Tag = ""
        Me.LblUsuario.Text = "Dato_Usuario"
        Me.LblUsuario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblEtiquetaUsuario
        '
        Me.LblEtiquetaUsuario.Location = New System.Drawing.Point(3, 91)
        Me.LblEtiquetaUsuario.Name = "Dato_Fecha_Registro"
        Me.LblEtiquetaUsuario.Size = New System.Drawing.Size(160, 15)
        Me.LblEtiquetaUsuario.TabIndex = 0
        Me.LblEtiquetaUsuario.Text = "Dato_Fecha_Registro"
        Me.LblEtiquetaUsuario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblFecha
        '
        Me.LblFecha.AutoSize = True
        Me.LblFecha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFecha.Location = New System.Drawing.Point(169, 14)
        Me.LblFecha.Name = "Dato_Usuario"
        Me.LblFecha.Size = New System.Drawing.Size(75, 13)
        Me.LblFecha.TabIndex = 0
        Me.LblFecha.Tag = ""
        Me.LblFecha.Text = "Dato_Usuario"
        Me.LblFecha.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblEtiquetaFecha
        '
        Me.LblEtiquetaFecha.Location = New System.Drawing.Point(3, 14)
        Me.LblEtiquetaFecha.Name = "Dato_Hora_Registro"
        Me.LblEtiquetaFecha.Size = New System.Drawing.Size(160, 15)
        Me.LblEtiquetaFecha.TabIndex = 0
        Me.LblEtiquetaFecha.Text = "Dato_Hora_Registro"
        Me.LblEtiquetaFecha.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblEtiquetaNombreMoneda
        '
        Me.LblEtiquetaNombreMoneda.Location = New System.Drawing.Point(3, 41)
        Me.LblEtiquetaNombreMoneda.Name = "Etiqueta_Fecha_Registro"
        Me.LblEtiquetaNombreMoneda.Size = New System.Drawing.Size(160, 15)
        Me.LblEtiquetaNombreMoneda.TabIndex = 0
        Me.LblEtiquetaNombreMoneda.Text = "Etiqueta Fecha Registro"
        Me.LblEtiquetaNombreMoneda.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TlsTitulo
        '
        Me.TlsTitulo.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TlsTitulo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TlsTitulo.Location = New System.Drawing.Point(0, 13)
        Me.TlsTitulo.Name = "Controlador_Toolbar"
        Me.TlsTitulo.ShowItemToolTips = False
        Me.TlsTitulo.Size = New System.Drawing.Size(683, 25)
        Me.TlsTitulo.TabIndex = 22
        '
        'frm_alTipoCambio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(683, 275)
        Me.Controls.Add(Me.TlsTitulo)
        Me.Controls.Add(Me.PnlContenedor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_alTipoCambio"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PnlContenedor, 0)
        Me.Controls.SetChildIndex(Me.TlsTitulo, 0)
        Me.PnlContenedor.ResumeLayout(False)
        Me.PnlDetalle.ResumeLayout(False)
        Me.PnlDetalle.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PnlContenedor As System.Windows.Forms.Panel
    Friend WithEvents PnlDetalle As System.Windows.Forms.Panel
    Friend WithEvents CtlMostrarMoneda As DrataLor.ocxMostrarMoneda
    Friend WithEvents LblEtiquetaValor As System.Windows.Forms.Label
    Friend WithEvents TxtTipoCambio As System.Windows.Forms.TextBox
    Friend WithEvents LblFecha As System.Windows.Forms.Label
    Friend WithEvents LblEtiquetaFecha As System.Windows.Forms.Label
    Friend WithEvents LblEtiquetaNombreMoneda As System.Windows.Forms.Label
    Friend WithEvents LblUsuario As System.Windows.Forms.Label
    Friend WithEvents LblEtiquetaUsuario As System.Windows.Forms.Label
    Friend WithEvents TlsTitulo As System.Windows.Forms.ToolStrip
End Class
