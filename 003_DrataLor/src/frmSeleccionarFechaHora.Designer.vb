<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeleccionarFechaHora
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStripMenu = New System.Windows.Forms.ToolStrip()
        Me.Calendar = New System.Windows.Forms.MonthCalendar()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DayBox = New System.Windows.Forms.TextBox()
        Me.MonthBox = New System.Windows.Forms.TextBox()
        Me.YearBox = New System.Windows.Forms.TextBox()
        Me.FirstSeparator = New System.Windows.Forms.Label()
        Me.SecondSeparator = New System.Windows.Forms.Label()
        Me.DateInputPanel = New System.Windows.Forms.Panel()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.TimePanel = New System.Windows.Forms.Panel()
        Me.TimePicker = New DrataLor.ocxSeleccionarHora()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DateInputPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.TimePanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMenu
        '
        Me.ToolStripMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMenu.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMenu.Name = ResourceStringDecoder.GetString(1884982440)
        Me.ToolStripMenu.ShowItemToolTips = False
        Me.ToolStripMenu.Size = New System.Drawing.Size(399, 25)
        Me.ToolStripMenu.TabIndex = 9
        '
        'Calendar
        '
        Me.Calendar.Dock = System.Windows.Forms.DockStyle.Left
        Me.Calendar.Location = New System.Drawing.Point(10, 52)
        Me.Calendar.Name = ResourceStringDecoder.GetString(1884988467)
        Me.Calendar.TabIndex = 1
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(28, 9)
        Me.TitleLabel.Name = ResourceStringDecoder.GetString(1884988418)
        Me.TitleLabel.Size = New System.Drawing.Size(47, 17)
        Me.TitleLabel.TabIndex = 13
        Me.TitleLabel.Text = ResourceStringDecoder.GetString(1884988435)
        '
        'DayBox
        '
        Me.DayBox.BackColor = System.Drawing.Color.White
        Me.DayBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DayBox.Location = New System.Drawing.Point(71, 7)
        Me.DayBox.MaxLength = 2
        Me.DayBox.Name = ResourceStringDecoder.GetString(1884988447)
        Me.DayBox.Size = New System.Drawing.Size(21, 22)
        Me.DayBox.TabIndex = 0
        Me.DayBox.Text = "00"
        Me.DayBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MonthBox
        '
        Me.MonthBox.BackColor = System.Drawing.Color.White
        Me.MonthBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MonthBox.Location = New System.Drawing.Point(109, 7)
        Me.MonthBox.MaxLength = 2
        Me.MonthBox.Name = ResourceStringDecoder.GetString(1884988903)
        Me.MonthBox.Size = New System.Drawing.Size(21, 22)
        Me.MonthBox.TabIndex = 1
        Me.MonthBox.Text = "00"
        Me.MonthBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'YearBox
        '
        Me.YearBox.BackColor = System.Drawing.Color.White
        Me.YearBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.YearBox.Location = New System.Drawing.Point(147, 7)
        Me.YearBox.MaxLength = 4
        Me.YearBox.Name = ResourceStringDecoder.GetString(1884988911)
        Me.YearBox.Size = New System.Drawing.Size(32, 22)
        Me.YearBox.TabIndex = 2
        Me.YearBox.Text = "0000"
        Me.YearBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FirstSeparator
        '
        Me.FirstSeparator.AutoSize = True
        Me.FirstSeparator.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976266), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstSeparator.Location = New System.Drawing.Point(95, 9)
        Me.FirstSeparator.Name = ResourceStringDecoder.GetString(1884981920)
        Me.FirstSeparator.Size = New System.Drawing.Size(14, 19)
        Me.FirstSeparator.TabIndex = 15
        Me.FirstSeparator.Text = ResourceStringDecoder.GetString(1884961679)
        '
        'SecondSeparator
        '
        Me.SecondSeparator.AutoSize = True
        Me.SecondSeparator.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976266), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondSeparator.Location = New System.Drawing.Point(134, 9)
        Me.SecondSeparator.Name = ResourceStringDecoder.GetString(1884981913)
        Me.SecondSeparator.Size = New System.Drawing.Size(14, 19)
        Me.SecondSeparator.TabIndex = 15
        Me.SecondSeparator.Text = ResourceStringDecoder.GetString(1884961679)
        '
        'DateInputPanel
        '
        Me.DateInputPanel.AutoSize = True
        Me.DateInputPanel.Controls.Add(Me.DayBox)
        Me.DateInputPanel.Controls.Add(Me.SecondSeparator)
        Me.DateInputPanel.Controls.Add(Me.TitleLabel)
        Me.DateInputPanel.Controls.Add(Me.FirstSeparator)
        Me.DateInputPanel.Controls.Add(Me.MonthBox)
        Me.DateInputPanel.Controls.Add(Me.YearBox)
        Me.DateInputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateInputPanel.Location = New System.Drawing.Point(0, 0)
        Me.DateInputPanel.Name = ResourceStringDecoder.GetString(1884988866)
        Me.DateInputPanel.Size = New System.Drawing.Size(379, 32)
        Me.DateInputPanel.TabIndex = 0
        '
        'BottomPanel
        '
        Me.BottomPanel.AutoSize = True
        Me.BottomPanel.Controls.Add(Me.TimePanel)
        Me.BottomPanel.Controls.Add(Me.DateInputPanel)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BottomPanel.Location = New System.Drawing.Point(10, 10)
        Me.BottomPanel.Name = ResourceStringDecoder.GetString(1884983084)
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.BottomPanel.Size = New System.Drawing.Size(379, 42)
        Me.BottomPanel.TabIndex = 0
        '
        'TimePanel
        '
        Me.TimePanel.AutoSize = True
        Me.TimePanel.Controls.Add(Me.TimePicker)
        Me.TimePanel.Controls.Add(Me.TimeLabel)
        Me.TimePanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.TimePanel.Location = New System.Drawing.Point(180, 0)
        Me.TimePanel.Name = ResourceStringDecoder.GetString(1884988881)
        Me.TimePanel.Size = New System.Drawing.Size(199, 32)
        Me.TimePanel.TabIndex = 1
        '
        'TimePicker
        '
        Me.TimePicker.BackColor = System.Drawing.Color.Transparent
        Me.TimePicker.Hora = New Date(CType(0, Long))
        Me.TimePicker.HoraMaxima = New Date(CType(0, Long))
        Me.TimePicker.HoraMinima = New Date(CType(0, Long))
        Me.TimePicker.Location = New System.Drawing.Point(71, 4)
        Me.TimePicker.Name = ResourceStringDecoder.GetString(1884988895)
        Me.TimePicker.Size = New System.Drawing.Size(125, 25)
        Me.TimePicker.TabIndex = 0
        '
        'TimeLabel
        '
        Me.TimeLabel.AutoSize = True
        Me.TimeLabel.Location = New System.Drawing.Point(35, 9)
        Me.TimeLabel.Name = ResourceStringDecoder.GetString(1884982507)
        Me.TimeLabel.Size = New System.Drawing.Size(39, 17)
        Me.TimeLabel.TabIndex = 11
        Me.TimeLabel.Text = ResourceStringDecoder.GetString(1884988845)
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.Calendar)
        Me.ContentPanel.Controls.Add(Me.BottomPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 25)
        Me.ContentPanel.Name = ResourceStringDecoder.GetString(1884988856)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.ContentPanel.Size = New System.Drawing.Size(399, 224)
        Me.ContentPanel.TabIndex = 0
        '
        'frmSeleccionarFechaHora
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(399, 249)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.ToolStripMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ResourceStringDecoder.GetString(1884988806)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ResourceStringDecoder.GetString(1884988806)
        Me.DateInputPanel.ResumeLayout(False)
        Me.DateInputPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.TimePanel.ResumeLayout(False)
        Me.TimePanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents Calendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DayBox As System.Windows.Forms.TextBox
    Friend WithEvents MonthBox As System.Windows.Forms.TextBox
    Friend WithEvents YearBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstSeparator As System.Windows.Forms.Label
    Friend WithEvents SecondSeparator As System.Windows.Forms.Label
    Friend WithEvents DateInputPanel As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents TimePanel As System.Windows.Forms.Panel
    Friend WithEvents TimePicker As DrataLor.ocxSeleccionarHora
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
End Class
