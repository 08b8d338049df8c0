<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acAviso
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
        Me.NoticeView = New AgendaPanel()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'NoticeView
        '
        Me.NoticeView.BackColor = System.Drawing.SystemColors.Window
        Me.NoticeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NoticeView.Location = New System.Drawing.Point(0, 0)
        Me.NoticeView.Name = "accAviso"
        Me.NoticeView.Size = New System.Drawing.Size(198, 98)
        Me.NoticeView.TabIndex = 7
        '
        'Panel
        '
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel.Controls.Add(Me.NoticeView)
        Me.Panel.Location = New System.Drawing.Point(296, 68)
        Me.Panel.Name = "pnlRecepcionCfdi_acAviso"
        Me.Panel.Size = New System.Drawing.Size(200, 100)
        Me.Panel.TabIndex = 8
        '
        'frm_acAviso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_acAviso"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel, 0)
        Me.Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents NoticeView As AgendaPanel
    Friend WithEvents Panel As System.Windows.Forms.Panel
End Class
