<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FollowUpForm
    Inherits Fenleza.frmDatos

    'Descripción: Metodo invocado para limpiar los recursos usados
    'parametros: (Disposing) True si los recursos administrados deberian ser eliminados; de lo contrarrio, False.
    'valor devuelto: N/A
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FollowUpControl = New ActivityDetailControl()
        Me.FollowUpHost = New System.Windows.Forms.Panel()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.ItemPanelOne = New ColumnSetupControl()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.NotificationLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.ItemPanelTwo = New ColumnSetupControl()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.TaskPanel = New RecordBrowserControl()
        Me.FollowUpHost.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FollowUpControl
        '
        Me.FollowUpControl.BackColor = System.Drawing.SystemColors.Window
        Me.FollowUpControl.DiasCierre = 0
        Me.FollowUpControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FollowUpControl.Location = New System.Drawing.Point(0, 0)
        Me.FollowUpControl.Name = "flpCliente"
        Me.FollowUpControl.Observaciones = String.Empty
        Me.FollowUpControl.Size = New System.Drawing.Size(207, 131)
        Me.FollowUpControl.TabIndex = 7
        Me.FollowUpControl.UsuarioProgramado = 0L
        '
        'FollowUpHost
        '
        Me.FollowUpHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FollowUpHost.Controls.Add(Me.FollowUpControl)
        Me.FollowUpHost.Location = New System.Drawing.Point(35, 162)
        Me.FollowUpHost.Name = StringDecoder.GetString(-943684543)
        Me.FollowUpHost.Size = New System.Drawing.Size(209, 133)
        Me.FollowUpHost.TabIndex = 8
        '
        'DetailPanel
        '
        Me.DetailPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel.Controls.Add(Me.ItemPanelOne)
        Me.DetailPanel.Location = New System.Drawing.Point(325, 75)
        Me.DetailPanel.Name = StringDecoder.GetString(-943684102)
        Me.DetailPanel.Size = New System.Drawing.Size(200, 220)
        Me.DetailPanel.TabIndex = 9
        '
        'ItemPanelOne
        '
        Me.ItemPanelOne.BackColor = System.Drawing.Color.White
        Me.ItemPanelOne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemPanelOne.Location = New System.Drawing.Point(0, 0)
        Me.ItemPanelOne.Name = "flpConclusion"
        Me.ItemPanelOne.Size = New System.Drawing.Size(198, 218)
        Me.ItemPanelOne.TabIndex = 0
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.Controls.Add(Me.NotificationLabel)
        Me.HeaderPanel.Controls.Add(Me.SubtitleLabel)
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 13)
        Me.HeaderPanel.Name = "lblUltimoSeguimiento"
        Me.HeaderPanel.Size = New System.Drawing.Size(844, 84)
        Me.HeaderPanel.TabIndex = 17
        '
        'NotificationLabel
        '
        Me.NotificationLabel.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.NotificationLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NotificationLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NotificationLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotificationLabel.Location = New System.Drawing.Point(0, 56)
        Me.NotificationLabel.Name = StringDecoder.GetString(-943606537)
        Me.NotificationLabel.Padding = New System.Windows.Forms.Padding(5)
        Me.NotificationLabel.Size = New System.Drawing.Size(844, 28)
        Me.NotificationLabel.TabIndex = 19
        Me.NotificationLabel.Text = StringDecoder.GetString(-943605991)
        Me.NotificationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NotificationLabel.Visible = False
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SubtitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SubtitleLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.Location = New System.Drawing.Point(0, 28)
        Me.SubtitleLabel.Name = "lblUltimaActividad"
        Me.SubtitleLabel.Padding = New System.Windows.Forms.Padding(5)
        Me.SubtitleLabel.Size = New System.Drawing.Size(844, 28)
        Me.SubtitleLabel.TabIndex = 18
        Me.SubtitleLabel.Text = "Última Actividad"
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = "flpUltimaActividad"
        Me.TitleLabel.Padding = New System.Windows.Forms.Padding(5)
        Me.TitleLabel.Size = New System.Drawing.Size(844, 28)
        Me.TitleLabel.TabIndex = 17
        Me.TitleLabel.Text = "Última Actividad"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListPanel
        '
        Me.ListPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListPanel.Controls.Add(Me.ItemPanelTwo)
        Me.ListPanel.Location = New System.Drawing.Point(475, 300)
        Me.ListPanel.Name = StringDecoder.GetString(-943684803)
        Me.ListPanel.Size = New System.Drawing.Size(200, 176)
        Me.ListPanel.TabIndex = 18
        '
        'ItemPanelTwo
        '
        Me.ItemPanelTwo.BackColor = System.Drawing.Color.White
        Me.ItemPanelTwo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemPanelTwo.Location = New System.Drawing.Point(0, 0)
        Me.ItemPanelTwo.Name = "flpPaso2"
        Me.ItemPanelTwo.Size = New System.Drawing.Size(198, 174)
        Me.ItemPanelTwo.TabIndex = 1
        '
        'FooterPanel
        '
        Me.FooterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterPanel.Controls.Add(Me.TaskPanel)
        Me.FooterPanel.Location = New System.Drawing.Point(282, 326)
        Me.FooterPanel.Name = StringDecoder.GetString(-943684837)
        Me.FooterPanel.Size = New System.Drawing.Size(200, 194)
        Me.FooterPanel.TabIndex = 19
        '
        'TaskPanel
        '
        Me.TaskPanel.BackColor = System.Drawing.Color.White
        Me.TaskPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TaskPanel.Location = New System.Drawing.Point(0, 0)
        Me.TaskPanel.Name = StringDecoder.GetString(-943605952)
        Me.TaskPanel.Size = New System.Drawing.Size(198, 192)
        Me.TaskPanel.TabIndex = 0
        '
        'FollowUpForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(844, 572)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.FollowUpHost)
        Me.Controls.Add(Me.HeaderPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLaborVenta"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.FollowUpHost, 0)
        Me.Controls.SetChildIndex(Me.DetailPanel, 0)
        Me.Controls.SetChildIndex(Me.ListPanel, 0)
        Me.Controls.SetChildIndex(Me.FooterPanel, 0)
        Me.FollowUpHost.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.ListPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FollowUpControl As ActivityDetailControl
    Friend WithEvents FollowUpHost As System.Windows.Forms.Panel
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents ItemPanelOne As ColumnSetupControl
    Friend WithEvents ItemPanelTwo As ColumnSetupControl
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents TaskPanel As RecordBrowserControl
    Friend WithEvents NotificationLabel As System.Windows.Forms.Label
End Class
