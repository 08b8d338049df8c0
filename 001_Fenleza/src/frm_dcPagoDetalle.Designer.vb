<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_dcPagoDetalle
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

    'InitializeComponent() es necesario para el Diseñador de Windows Forms
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Pnl_Automatico = New Fenleza.ContentHost()
        Me.Pnl_AutomaticoContenedor = New System.Windows.Forms.Panel()
        Me.Pnl_AutomaticoContenedor.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pnl_Automatico
        '
        Me.Pnl_Automatico.BackColor = System.Drawing.SystemColors.Window
        Me.Pnl_Automatico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pnl_Automatico.Location = New System.Drawing.Point(0, 0)
        Me.Pnl_Automatico.Name = "Pnl_Automatico"
        Me.Pnl_Automatico.Size = New System.Drawing.Size(509, 273)
        Me.Pnl_Automatico.TabIndex = 7
        '
        'Pnl_AutomaticoContenedor
        '
        Me.Pnl_AutomaticoContenedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_AutomaticoContenedor.Controls.Add(Me.Pnl_Automatico)
        Me.Pnl_AutomaticoContenedor.Location = New System.Drawing.Point(228, 44)
        Me.Pnl_AutomaticoContenedor.Name = StringDecoder.GetString(-943684543)
        Me.Pnl_AutomaticoContenedor.Size = New System.Drawing.Size(511, 275)
        Me.Pnl_AutomaticoContenedor.TabIndex = 8
        '
        'frm_dcPagoDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(994, 344)
        Me.Controls.Add(Me.Pnl_AutomaticoContenedor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_dcPagoDetalle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Pnl_AutomaticoContenedor, 0)
        Me.Pnl_AutomaticoContenedor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pnl_Automatico As ContentHost
    Friend WithEvents Pnl_AutomaticoContenedor As System.Windows.Forms.Panel
End Class
