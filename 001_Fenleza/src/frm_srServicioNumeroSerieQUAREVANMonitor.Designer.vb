<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_srServicioNumeroSerieQUAREVANMonitor
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.wbSerie = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'wbSerie
        '
        Me.wbSerie.AllowNavigation = False
        Me.wbSerie.AllowWebBrowserDrop = False
        Me.wbSerie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbSerie.Location = New System.Drawing.Point(0, 0)
        Me.wbSerie.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbSerie.Name = "wbSerie"
        Me.wbSerie.Size = New System.Drawing.Size(958, 614)
        Me.wbSerie.TabIndex = 0
        '
        'frm_srServicioNumeroSerieQUAREVANMonitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 614)
        Me.Controls.Add(Me.wbSerie)
        Me.Name = "frm_srServicioNumeroSerieQUAREVANMonitor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GPS Mobile"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbSerie As System.Windows.Forms.WebBrowser
End Class
