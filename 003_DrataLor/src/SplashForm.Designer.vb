<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class SplashForm
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HostPanel As System.Windows.Forms.Panel
    Friend WithEvents FramePanel As System.Windows.Forms.Panel
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
    Friend WithEvents AnimationTimer As System.Windows.Forms.Timer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplashForm))
        Me.HostPanel = New System.Windows.Forms.Panel()
        Me.FramePanel = New System.Windows.Forms.Panel()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.AnimationTimer = New System.Windows.Forms.Timer(Me.components)
        Me.HostPanel.SuspendLayout()
        Me.FramePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HostPanel
        '
        Me.HostPanel.BackColor = System.Drawing.SystemColors.Control
        Me.HostPanel.Controls.Add(Me.FramePanel)
        Me.HostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HostPanel.Location = New System.Drawing.Point(0, 0)
        Me.HostPanel.Name = "pnlLimpiar"
        Me.HostPanel.Padding = New System.Windows.Forms.Padding(8)
        Me.HostPanel.Size = New System.Drawing.Size(356, 18)
        Me.HostPanel.TabIndex = 0
        '
        'FramePanel
        '
        Me.FramePanel.BackColor = System.Drawing.Color.White
        Me.FramePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FramePanel.Controls.Add(Me.LogoPanel)
        Me.FramePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FramePanel.Location = New System.Drawing.Point(8, 8)
        Me.FramePanel.Name = "pnlMarco"
        Me.FramePanel.Size = New System.Drawing.Size(340, 2)
        Me.FramePanel.TabIndex = 0
        '
        'LogoPanel
        '
        Me.LogoPanel.BackgroundImage = CType(resources.GetObject("pnlLado.BackgroundImage"), System.Drawing.Image)
        Me.LogoPanel.Location = New System.Drawing.Point(0, 0)
        Me.LogoPanel.Name = "pnlLado"
        Me.LogoPanel.Size = New System.Drawing.Size(40, 41)
        Me.LogoPanel.TabIndex = 0
        '
        'AnimationTimer
        '
        Me.AnimationTimer.Interval = 50
        '
        'SplashForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(356, 18)
        Me.ControlBox = False
        Me.Controls.Add(Me.HostPanel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "f"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.HostPanel.ResumeLayout(False)
        Me.FramePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
