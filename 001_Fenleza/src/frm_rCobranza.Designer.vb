<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rCobranza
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BorderPanel = New System.Windows.Forms.Panel()
        Me.ContentView = New ReportFilterControl()
        Me.BorderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BorderPanel
        '
        Me.BorderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BorderPanel.Controls.Add(Me.ContentView)
        Me.BorderPanel.Location = New System.Drawing.Point(372, 278)
        Me.BorderPanel.Name = "BorderPanel"
        Me.BorderPanel.Size = New System.Drawing.Size(200, 100)
        Me.BorderPanel.TabIndex = 7
        '
        'ContentView
        '
        Me.ContentView.BackColor = System.Drawing.Color.White
        Me.ContentView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentView.Location = New System.Drawing.Point(0, 0)
        Me.ContentView.Name = "ContentView"
        Me.ContentView.Size = New System.Drawing.Size(198, 98)
        Me.ContentView.TabIndex = 0
        '
        'frm_rCobranza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.BorderPanel)
        Me.Name = "frm_rCobranza"
        Me.Controls.SetChildIndex(Me.BorderPanel, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.BorderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BorderPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentView As ReportFilterControl
End Class
