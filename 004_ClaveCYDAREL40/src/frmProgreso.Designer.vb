<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgreso
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgreso))
    Me.Progreso = New System.Windows.Forms.ProgressBar()
    Me.lblMensaje = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'Progreso
    '
    Me.Progreso.Location = New System.Drawing.Point(12, 12)
    Me.Progreso.Name = "Progreso"
    Me.Progreso.Size = New System.Drawing.Size(499, 23)
    Me.Progreso.TabIndex = 0
    '
    'lblMensaje
    '
    Me.lblMensaje.Location = New System.Drawing.Point(12, 38)
    Me.lblMensaje.Name = "lblMensaje"
    Me.lblMensaje.Size = New System.Drawing.Size(499, 15)
    Me.lblMensaje.TabIndex = 1
    Me.lblMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'frmProgreso
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(523, 61)
    Me.ControlBox = False
    Me.Controls.Add(Me.lblMensaje)
    Me.Controls.Add(Me.Progreso)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(100, 100)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmProgreso"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Progreso As System.Windows.Forms.ProgressBar
  Friend WithEvents lblMensaje As System.Windows.Forms.Label
End Class
