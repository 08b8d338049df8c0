<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgenda
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.MonthViewPanel = New System.Windows.Forms.Panel()
        Me.MonthMainPanel = New System.Windows.Forms.Panel()
        Me.MonthScrollPanel = New System.Windows.Forms.Panel()
        Me.MonthSidePanel = New System.Windows.Forms.Panel()
        Me.MonthListPanel = New System.Windows.Forms.Panel()
        Me.WeekViewPanel = New System.Windows.Forms.Panel()
        Me.WeekMainPanel = New System.Windows.Forms.Panel()
        Me.WeekScrollPanel = New System.Windows.Forms.Panel()
        Me.WeekSidePanel = New System.Windows.Forms.Panel()
        Me.WeekSideListPanel = New System.Windows.Forms.Panel()
        Me.WeekSideCalendar = New System.Windows.Forms.MonthCalendar()
        Me.DayViewPanel = New System.Windows.Forms.Panel()
        Me.WeekHeaderPanel = New System.Windows.Forms.Panel()
        Me.WeekNumberPanel = New System.Windows.Forms.Panel()
        Me.MonthCalendarPanel = New System.Windows.Forms.Panel()
        Me.MonthBottomPanel = New System.Windows.Forms.Panel()
        Me.MonthCalendar = New System.Windows.Forms.MonthCalendar()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PendingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.HeaderBarPanel = New System.Windows.Forms.Panel()
        Me.MonthViewLabel = New System.Windows.Forms.Label()
        Me.WeekViewLabel = New System.Windows.Forms.Label()
        Me.DayViewLabel = New System.Windows.Forms.Label()
        Me.MonthRefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MonthGridLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.MainPanel.SuspendLayout()
        Me.MonthViewPanel.SuspendLayout()
        Me.MonthMainPanel.SuspendLayout()
        Me.MonthSidePanel.SuspendLayout()
        Me.WeekViewPanel.SuspendLayout()
        Me.WeekMainPanel.SuspendLayout()
        Me.WeekSidePanel.SuspendLayout()
        Me.DayViewPanel.SuspendLayout()
        Me.WeekHeaderPanel.SuspendLayout()
        Me.MonthCalendarPanel.SuspendLayout()
        Me.HeaderBarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.MainPanel.Controls.Add(Me.MonthViewPanel)
        Me.MainPanel.Controls.Add(Me.WeekViewPanel)
        Me.MainPanel.Controls.Add(Me.DayViewPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(10, 50)
        Me.MainPanel.Name = StringDecoder.GetString(-943684137)
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MainPanel.Size = New System.Drawing.Size(934, 446)
        Me.MainPanel.TabIndex = 0
        '
        'MonthViewPanel
        '
        Me.MonthViewPanel.Controls.Add(Me.MonthMainPanel)
        Me.MonthViewPanel.Controls.Add(Me.MonthSidePanel)
        Me.MonthViewPanel.Location = New System.Drawing.Point(13, 13)
        Me.MonthViewPanel.Name = StringDecoder.GetString(-943684102)
        Me.MonthViewPanel.Size = New System.Drawing.Size(383, 337)
        Me.MonthViewPanel.TabIndex = 4
        '
        'MonthMainPanel
        '
        Me.MonthMainPanel.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.MonthMainPanel.Controls.Add(Me.MonthScrollPanel)
        Me.MonthMainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonthMainPanel.Location = New System.Drawing.Point(227, 0)
        Me.MonthMainPanel.Name = StringDecoder.GetString(-943684595)
        Me.MonthMainPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.MonthMainPanel.Size = New System.Drawing.Size(156, 337)
        Me.MonthMainPanel.TabIndex = 3
        '
        'MonthScrollPanel
        '
        Me.MonthScrollPanel.AutoScroll = True
        Me.MonthScrollPanel.AutoScrollMinSize = New System.Drawing.Size(2000, 0)
        Me.MonthScrollPanel.BackColor = System.Drawing.Color.White
        Me.MonthScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonthScrollPanel.Location = New System.Drawing.Point(10, 0)
        Me.MonthScrollPanel.Name = StringDecoder.GetString(-943684580)
        Me.MonthScrollPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MonthScrollPanel.Size = New System.Drawing.Size(146, 337)
        Me.MonthScrollPanel.TabIndex = 0
        '
        'MonthSidePanel
        '
        Me.MonthSidePanel.BackColor = System.Drawing.Color.White
        Me.MonthSidePanel.Controls.Add(Me.MonthListPanel)
        Me.MonthSidePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MonthSidePanel.Location = New System.Drawing.Point(0, 0)
        Me.MonthSidePanel.Name = StringDecoder.GetString(-943684575)
        Me.MonthSidePanel.Size = New System.Drawing.Size(227, 337)
        Me.MonthSidePanel.TabIndex = 2
        '
        'MonthListPanel
        '
        Me.MonthListPanel.AutoScroll = True
        Me.MonthListPanel.BackColor = System.Drawing.Color.White
        Me.MonthListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonthListPanel.Location = New System.Drawing.Point(0, 0)
        Me.MonthListPanel.Name = StringDecoder.GetString(-943684548)
        Me.MonthListPanel.Size = New System.Drawing.Size(227, 337)
        Me.MonthListPanel.TabIndex = 1
        '
        'WeekViewPanel
        '
        Me.WeekViewPanel.Controls.Add(Me.WeekMainPanel)
        Me.WeekViewPanel.Controls.Add(Me.WeekSidePanel)
        Me.WeekViewPanel.Location = New System.Drawing.Point(508, 252)
        Me.WeekViewPanel.Name = StringDecoder.GetString(-943684543)
        Me.WeekViewPanel.Size = New System.Drawing.Size(345, 207)
        Me.WeekViewPanel.TabIndex = 3
        '
        'WeekMainPanel
        '
        Me.WeekMainPanel.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.WeekMainPanel.Controls.Add(Me.WeekScrollPanel)
        Me.WeekMainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WeekMainPanel.Location = New System.Drawing.Point(227, 0)
        Me.WeekMainPanel.Name = StringDecoder.GetString(-943684528)
        Me.WeekMainPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.WeekMainPanel.Size = New System.Drawing.Size(118, 207)
        Me.WeekMainPanel.TabIndex = 2
        '
        'WeekScrollPanel
        '
        Me.WeekScrollPanel.AutoScroll = True
        Me.WeekScrollPanel.AutoScrollMinSize = New System.Drawing.Size(2000, 0)
        Me.WeekScrollPanel.BackColor = System.Drawing.Color.White
        Me.WeekScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WeekScrollPanel.Location = New System.Drawing.Point(10, 0)
        Me.WeekScrollPanel.Name = StringDecoder.GetString(-943684509)
        Me.WeekScrollPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.WeekScrollPanel.Size = New System.Drawing.Size(108, 207)
        Me.WeekScrollPanel.TabIndex = 0
        '
        'WeekSidePanel
        '
        Me.WeekSidePanel.BackColor = System.Drawing.Color.White
        Me.WeekSidePanel.Controls.Add(Me.WeekSideListPanel)
        Me.WeekSidePanel.Controls.Add(Me.WeekSideCalendar)
        Me.WeekSidePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.WeekSidePanel.Location = New System.Drawing.Point(0, 0)
        Me.WeekSidePanel.Name = StringDecoder.GetString(-943684492)
        Me.WeekSidePanel.Size = New System.Drawing.Size(227, 207)
        Me.WeekSidePanel.TabIndex = 0
        '
        'WeekSideListPanel
        '
        Me.WeekSideListPanel.AutoScroll = True
        Me.WeekSideListPanel.BackColor = System.Drawing.Color.White
        Me.WeekSideListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WeekSideListPanel.Location = New System.Drawing.Point(0, 162)
        Me.WeekSideListPanel.Name = StringDecoder.GetString(-943684452)
        Me.WeekSideListPanel.Size = New System.Drawing.Size(227, 45)
        Me.WeekSideListPanel.TabIndex = 1
        '
        'WeekSideCalendar
        '
        Me.WeekSideCalendar.Dock = System.Windows.Forms.DockStyle.Top
        Me.WeekSideCalendar.Location = New System.Drawing.Point(0, 0)
        Me.WeekSideCalendar.Name = StringDecoder.GetString(-943684447)
        Me.WeekSideCalendar.ShowTodayCircle = False
        Me.WeekSideCalendar.TabIndex = 0
        '
        'DayViewPanel
        '
        Me.DayViewPanel.Controls.Add(Me.WeekHeaderPanel)
        Me.DayViewPanel.Controls.Add(Me.MonthCalendarPanel)
        Me.DayViewPanel.Location = New System.Drawing.Point(521, 13)
        Me.DayViewPanel.Name = StringDecoder.GetString(-943684432)
        Me.DayViewPanel.Size = New System.Drawing.Size(308, 207)
        Me.DayViewPanel.TabIndex = 2
        '
        'WeekHeaderPanel
        '
        Me.WeekHeaderPanel.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.WeekHeaderPanel.Controls.Add(Me.WeekNumberPanel)
        Me.WeekHeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WeekHeaderPanel.Location = New System.Drawing.Point(227, 0)
        Me.WeekHeaderPanel.Name = StringDecoder.GetString(-943684413)
        Me.WeekHeaderPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.WeekHeaderPanel.Size = New System.Drawing.Size(81, 207)
        Me.WeekHeaderPanel.TabIndex = 1
        '
        'WeekNumberPanel
        '
        Me.WeekNumberPanel.AutoScroll = True
        Me.WeekNumberPanel.AutoScrollMinSize = New System.Drawing.Size(2000, 0)
        Me.WeekNumberPanel.BackColor = System.Drawing.Color.White
        Me.WeekNumberPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WeekNumberPanel.Location = New System.Drawing.Point(10, 0)
        Me.WeekNumberPanel.Name = StringDecoder.GetString(-943684398)
        Me.WeekNumberPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.WeekNumberPanel.Size = New System.Drawing.Size(71, 207)
        Me.WeekNumberPanel.TabIndex = 0
        '
        'MonthCalendarPanel
        '
        Me.MonthCalendarPanel.BackColor = System.Drawing.Color.White
        Me.MonthCalendarPanel.Controls.Add(Me.MonthBottomPanel)
        Me.MonthCalendarPanel.Controls.Add(Me.MonthCalendar)
        Me.MonthCalendarPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MonthCalendarPanel.Location = New System.Drawing.Point(0, 0)
        Me.MonthCalendarPanel.Name = StringDecoder.GetString(-943684377)
        Me.MonthCalendarPanel.Size = New System.Drawing.Size(227, 207)
        Me.MonthCalendarPanel.TabIndex = 0
        '
        'MonthBottomPanel
        '
        Me.MonthBottomPanel.AutoScroll = True
        Me.MonthBottomPanel.BackColor = System.Drawing.Color.White
        Me.MonthBottomPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonthBottomPanel.Location = New System.Drawing.Point(0, 162)
        Me.MonthBottomPanel.Name = StringDecoder.GetString(-943683825)
        Me.MonthBottomPanel.Size = New System.Drawing.Size(227, 45)
        Me.MonthBottomPanel.TabIndex = 1
        '
        'MonthCalendar
        '
        Me.MonthCalendar.Dock = System.Windows.Forms.DockStyle.Top
        Me.MonthCalendar.Location = New System.Drawing.Point(0, 0)
        Me.MonthCalendar.Name = StringDecoder.GetString(-943683824)
        Me.MonthCalendar.ShowTodayCircle = False
        Me.MonthCalendar.TabIndex = 0
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 300
        '
        'PendingTimer
        '
        Me.PendingTimer.Interval = 300
        '
        'HeaderBarPanel
        '
        Me.HeaderBarPanel.Controls.Add(Me.MonthViewLabel)
        Me.HeaderBarPanel.Controls.Add(Me.WeekViewLabel)
        Me.HeaderBarPanel.Controls.Add(Me.DayViewLabel)
        Me.HeaderBarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderBarPanel.Location = New System.Drawing.Point(10, 10)
        Me.HeaderBarPanel.Name = StringDecoder.GetString(-943683805)
        Me.HeaderBarPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.HeaderBarPanel.Size = New System.Drawing.Size(934, 40)
        Me.HeaderBarPanel.TabIndex = 1
        '
        'MonthViewLabel
        '
        Me.MonthViewLabel.BackColor = System.Drawing.Color.White
        Me.MonthViewLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MonthViewLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthViewLabel.Location = New System.Drawing.Point(210, 10)
        Me.MonthViewLabel.Name = StringDecoder.GetString(-943683792)
        Me.MonthViewLabel.Size = New System.Drawing.Size(100, 30)
        Me.MonthViewLabel.TabIndex = 2
        Me.MonthViewLabel.Text = StringDecoder.GetString(-943683773)
        Me.MonthViewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WeekViewLabel
        '
        Me.WeekViewLabel.BackColor = System.Drawing.Color.White
        Me.WeekViewLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.WeekViewLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WeekViewLabel.Location = New System.Drawing.Point(110, 10)
        Me.WeekViewLabel.Name = StringDecoder.GetString(-943683757)
        Me.WeekViewLabel.Size = New System.Drawing.Size(100, 30)
        Me.WeekViewLabel.TabIndex = 1
        Me.WeekViewLabel.Text = StringDecoder.GetString(-943683742)
        Me.WeekViewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DayViewLabel
        '
        Me.DayViewLabel.BackColor = System.Drawing.Color.White
        Me.DayViewLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.DayViewLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DayViewLabel.Location = New System.Drawing.Point(10, 10)
        Me.DayViewLabel.Name = StringDecoder.GetString(-943683727)
        Me.DayViewLabel.Size = New System.Drawing.Size(100, 30)
        Me.DayViewLabel.TabIndex = 0
        Me.DayViewLabel.Text = StringDecoder.GetString(-943683712)
        Me.DayViewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MonthRefreshTimer
        '
        Me.MonthRefreshTimer.Interval = 300
        '
        'MonthGridLayout
        '
        Me.MonthGridLayout.ColumnCount = 6
        Me.MonthGridLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MonthGridLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MonthGridLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MonthGridLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MonthGridLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MonthGridLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MonthGridLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonthGridLayout.Location = New System.Drawing.Point(0, 0)
        Me.MonthGridLayout.Name = StringDecoder.GetString(-943683686)
        Me.MonthGridLayout.RowCount = 2
        Me.MonthGridLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MonthGridLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MonthGridLayout.Size = New System.Drawing.Size(200, 100)
        Me.MonthGridLayout.TabIndex = 0
        '
        'frmAgenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(954, 506)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.HeaderBarPanel)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.Name = StringDecoder.GetString(-943683678)
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = StringDecoder.GetString(-943683678)
        Me.MainPanel.ResumeLayout(False)
        Me.MonthViewPanel.ResumeLayout(False)
        Me.MonthMainPanel.ResumeLayout(False)
        Me.MonthSidePanel.ResumeLayout(False)
        Me.WeekViewPanel.ResumeLayout(False)
        Me.WeekMainPanel.ResumeLayout(False)
        Me.WeekSidePanel.ResumeLayout(False)
        Me.DayViewPanel.ResumeLayout(False)
        Me.WeekHeaderPanel.ResumeLayout(False)
        Me.MonthCalendarPanel.ResumeLayout(False)
        Me.HeaderBarPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents MonthCalendarPanel As System.Windows.Forms.Panel
    Friend WithEvents MonthCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents MonthBottomPanel As System.Windows.Forms.Panel
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents WeekNumberPanel As System.Windows.Forms.Panel
    Friend WithEvents WeekHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents PendingTimer As System.Windows.Forms.Timer
    Friend WithEvents HeaderBarPanel As System.Windows.Forms.Panel
    Friend WithEvents DayViewPanel As System.Windows.Forms.Panel
    Friend WithEvents WeekViewLabel As System.Windows.Forms.Label
    Friend WithEvents DayViewLabel As System.Windows.Forms.Label
    Friend WithEvents WeekViewPanel As System.Windows.Forms.Panel
    Friend WithEvents WeekSidePanel As System.Windows.Forms.Panel
    Friend WithEvents WeekSideListPanel As System.Windows.Forms.Panel
    Friend WithEvents WeekSideCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents WeekMainPanel As System.Windows.Forms.Panel
    Friend WithEvents WeekScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents MonthRefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents MonthViewLabel As System.Windows.Forms.Label
    Friend WithEvents MonthViewPanel As System.Windows.Forms.Panel
    Friend WithEvents MonthGridLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MonthMainPanel As System.Windows.Forms.Panel
    Friend WithEvents MonthScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents MonthSidePanel As System.Windows.Forms.Panel
    Friend WithEvents MonthListPanel As System.Windows.Forms.Panel
End Class
