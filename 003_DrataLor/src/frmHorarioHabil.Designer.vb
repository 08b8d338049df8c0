<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHorarioHabil
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.LblLast = New System.Windows.Forms.Label()
        Me.LblMiddle = New System.Windows.Forms.Label()
        Me.LblFirst = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ListaHorarios = New System.Windows.Forms.ListBox()
        Me.ListaDias = New System.Windows.Forms.CheckedListBox()
        Me.SelectorFin = New DrataLor.ocxSeleccionarHora()
        Me.SelectorInicio = New DrataLor.ocxSeleccionarHora()
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.SelectorFin)
        Me.MainPanel.Controls.Add(Me.SelectorInicio)
        Me.MainPanel.Controls.Add(Me.LblLast)
        Me.MainPanel.Controls.Add(Me.LblMiddle)
        Me.MainPanel.Controls.Add(Me.LblFirst)
        Me.MainPanel.Controls.Add(Me.ListaDias)
        Me.MainPanel.Controls.Add(Me.ListaHorarios)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 25)
        Me.MainPanel.Name = ResourceStringDecoder.GetString(1884981433)
        Me.MainPanel.Size = New System.Drawing.Size(408, 228)
        Me.MainPanel.TabIndex = 0
        '
        'LblLast
        '
        Me.LblLast.Location = New System.Drawing.Point(3, 180)
        Me.LblLast.Name = ResourceStringDecoder.GetString(1884981913)
        Me.LblLast.Size = New System.Drawing.Size(160, 15)
        Me.LblLast.TabIndex = 1
        Me.LblLast.Text = ResourceStringDecoder.GetString(1884981384)
        Me.LblLast.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblMiddle
        '
        Me.LblMiddle.Location = New System.Drawing.Point(3, 150)
        Me.LblMiddle.Name = ResourceStringDecoder.GetString(1884981920)
        Me.LblMiddle.Size = New System.Drawing.Size(160, 15)
        Me.LblMiddle.TabIndex = 1
        Me.LblMiddle.Text = ResourceStringDecoder.GetString(1884981399)
        Me.LblMiddle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblFirst
        '
        Me.LblFirst.Location = New System.Drawing.Point(3, 11)
        Me.LblFirst.Name = ResourceStringDecoder.GetString(1884982507)
        Me.LblFirst.Size = New System.Drawing.Size(160, 15)
        Me.LblFirst.TabIndex = 1
        Me.LblFirst.Text = ResourceStringDecoder.GetString(1884981353)
        Me.LblFirst.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = ResourceStringDecoder.GetString(1884982440)
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(408, 25)
        Me.ToolStrip.TabIndex = 2
        '
        'ListaHorarios
        '
        Me.ListaHorarios.FormattingEnabled = True
        Me.ListaHorarios.Location = New System.Drawing.Point(169, 11)
        Me.ListaHorarios.Name = ResourceStringDecoder.GetString(1884981312)
        Me.ListaHorarios.Size = New System.Drawing.Size(193, 121)
        Me.ListaHorarios.TabIndex = 0
        Me.ListaHorarios.Tag = ""
        '
        'ListaDias
        '
        Me.ListaDias.CheckOnClick = True
        Me.ListaDias.FormattingEnabled = True
        Me.ListaDias.Location = New System.Drawing.Point(169, 11)
        Me.ListaDias.Name = ResourceStringDecoder.GetString(1884981331)
        Me.ListaDias.Size = New System.Drawing.Size(193, 124)
        Me.ListaDias.TabIndex = 1
        '
        'SelectorFin
        '
        Me.SelectorFin.BackColor = System.Drawing.Color.Transparent
        Me.SelectorFin.Hora = New Date(CType(0, Long))
        Me.SelectorFin.HoraMaxima = New Date(CType(0, Long))
        Me.SelectorFin.HoraMinima = New Date(CType(0, Long))
        Me.SelectorFin.Location = New System.Drawing.Point(169, 175)
        Me.SelectorFin.Name = ResourceStringDecoder.GetString(1884981287)
        Me.SelectorFin.Size = New System.Drawing.Size(124, 25)
        Me.SelectorFin.TabIndex = 3
        '
        'SelectorInicio
        '
        Me.SelectorInicio.BackColor = System.Drawing.Color.Transparent
        Me.SelectorInicio.Hora = New Date(CType(0, Long))
        Me.SelectorInicio.HoraMaxima = New Date(CType(0, Long))
        Me.SelectorInicio.HoraMinima = New Date(CType(0, Long))
        Me.SelectorInicio.Location = New System.Drawing.Point(169, 144)
        Me.SelectorInicio.Name = ResourceStringDecoder.GetString(1884981301)
        Me.SelectorInicio.Size = New System.Drawing.Size(124, 25)
        Me.SelectorInicio.TabIndex = 2
        '
        'frmHorarioHabil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(408, 253)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ResourceStringDecoder.GetString(1884981251)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ResourceStringDecoder.GetString(1884981251)
        Me.MainPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents LblFirst As System.Windows.Forms.Label
    Friend WithEvents LblMiddle As System.Windows.Forms.Label
    Friend WithEvents LblLast As System.Windows.Forms.Label
    Friend WithEvents SelectorFin As DrataLor.ocxSeleccionarHora
    Friend WithEvents SelectorInicio As DrataLor.ocxSeleccionarHora
    Friend WithEvents ListaDias As System.Windows.Forms.CheckedListBox
    Friend WithEvents ListaHorarios As System.Windows.Forms.ListBox
End Class
