<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fichas
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fichas))
        Me.pnlContenido = New System.Windows.Forms.Panel()
        Me.imgIconos = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'pnlContenido
        '
        Me.pnlContenido.AutoScroll = True
        Me.pnlContenido.AutoSize = True
        Me.pnlContenido.BackColor = System.Drawing.Color.White
        Me.pnlContenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenido.Location = New System.Drawing.Point(0, 0)
        Me.pnlContenido.Name = "pnlContenido"
        Me.pnlContenido.Size = New System.Drawing.Size(160, 199)
        Me.pnlContenido.TabIndex = 1
        '
        'imgIconos
        '
        Me.imgIconos.ImageStream = CType(resources.GetObject("imgIconos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIconos.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIconos.Images.SetKeyName(0, "Encriptado.bmp")
        '
        'Fichas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlContenido)
        Me.DoubleBuffered = True
        Me.Name = "Fichas"
        Me.Size = New System.Drawing.Size(160, 199)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgIconos As System.Windows.Forms.ImageList
    Private WithEvents pnlContenido As System.Windows.Forms.Panel

End Class
