<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acDocumentacion
    Inherits Fenleza.frmDatos

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel_Revision = New System.Windows.Forms.Panel
        Me.ocxDocumentacion = New DrataLor.ocxDocumentacion
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.Panel_Revision.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Revision
        '
        Me.Panel_Revision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Revision.Controls.Add(Me.ocxDocumentacion)
        Me.Panel_Revision.Controls.Add(Me.txtMsg)
        Me.Panel_Revision.Location = New System.Drawing.Point(299, 182)
        Me.Panel_Revision.Name = "Panel_Revision"
        Me.Panel_Revision.Size = New System.Drawing.Size(200, 258)
        Me.Panel_Revision.TabIndex = 9
        '
        'ocxDocumentacion
        '
        Me.ocxDocumentacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxDocumentacion.LineaSeleccionada = 0
        Me.ocxDocumentacion.Location = New System.Drawing.Point(0, 59)
        Me.ocxDocumentacion.Name = "ocxDocumentacion"
        Me.ocxDocumentacion.Size = New System.Drawing.Size(198, 197)
        Me.ocxDocumentacion.TabIndex = 0
        '
        'txtMsg
        '
        Me.txtMsg.AcceptsReturn = True
        Me.txtMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMsg.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMsg.Location = New System.Drawing.Point(0, 0)
        Me.txtMsg.MaximumSize = New System.Drawing.Size(1000, 200)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMsg.Size = New System.Drawing.Size(198, 59)
        Me.txtMsg.TabIndex = 26
        Me.txtMsg.Tag = ""
        '
        'frm_acDocumentacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.Panel_Revision)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_acDocumentacion"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel_Revision, 0)
        Me.Panel_Revision.ResumeLayout(False)
        Me.Panel_Revision.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Revision As System.Windows.Forms.Panel
    Friend WithEvents ocxDocumentacion As DrataLor.ocxDocumentacion
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
End Class
