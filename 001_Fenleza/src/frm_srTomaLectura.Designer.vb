<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_srTomaLectura
    Inherits Fenleza.frmDatos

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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelOuter = New System.Windows.Forms.Panel
        Me.PanelContent = New System.Windows.Forms.Panel
        Me.PanelCapture = New System.Windows.Forms.Panel
        Me.Capture = New objCaptura.Captura
        Me.PanelHeader = New System.Windows.Forms.Panel
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.PanelSubHeader = New System.Windows.Forms.Panel
        Me.PanelRow = New System.Windows.Forms.Panel
        Me.PanelButtons = New System.Windows.Forms.Panel
        Me.ButtonAccept = New System.Windows.Forms.Button
        Me.LabelButtonHint = New System.Windows.Forms.Label
        Me.PanelPopup = New System.Windows.Forms.Panel
        Me.ButtonPopupOk = New System.Windows.Forms.Button
        Me.ButtonPopupClose = New System.Windows.Forms.Button
        Me.ButtonPopupCancel = New System.Windows.Forms.Button
        Me.TextPopupValue = New System.Windows.Forms.TextBox
        Me.LabelPopupTitle = New System.Windows.Forms.Label
        Me.ToolStripActions = New System.Windows.Forms.ToolStrip
        Me.PanelOuter.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.PanelCapture.SuspendLayout()
        Me.PanelHeader.SuspendLayout()
        Me.PanelSubHeader.SuspendLayout()
        Me.PanelRow.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.PanelPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOuter
        '
        Me.PanelOuter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOuter.Controls.Add(Me.PanelContent)
        Me.PanelOuter.Location = New System.Drawing.Point(49, 98)
        Me.PanelOuter.Name = StringTable.GetString(-943684543)
        Me.PanelOuter.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelOuter.Size = New System.Drawing.Size(701, 351)
        Me.PanelOuter.TabIndex = 16
        '
        'PanelContent
        '
        Me.PanelContent.BackColor = System.Drawing.SystemColors.Window
        Me.PanelContent.Controls.Add(Me.PanelCapture)
        Me.PanelContent.Controls.Add(Me.PanelSubHeader)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(10, 10)
        Me.PanelContent.Name = StringTable.GetString(-943667909)
        Me.PanelContent.Size = New System.Drawing.Size(679, 329)
        Me.PanelContent.TabIndex = 3
        '
        'PanelCapture
        '
        Me.PanelCapture.Controls.Add(Me.Capture)
        Me.PanelCapture.Controls.Add(Me.PanelHeader)
        Me.PanelCapture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCapture.Location = New System.Drawing.Point(0, 27)
        Me.PanelCapture.Name = StringTable.GetString(-943650665)
        Me.PanelCapture.Size = New System.Drawing.Size(679, 302)
        Me.PanelCapture.TabIndex = 1
        '
        'Capture
        '
        Me.Capture.BackColor = System.Drawing.SystemColors.Control
        Me.Capture.Bloqueado = False
        Me.Capture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Capture.ColorFondo = System.Drawing.Color.Empty
        Me.Capture.ColorTitulo = System.Drawing.Color.Empty
        Me.Capture.ColumnaSeleccionada = 0
        Me.Capture.Dibujar = False
        Me.Capture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Capture.LineaSeleccionada = 0
        Me.Capture.Location = New System.Drawing.Point(0, 21)
        Me.Capture.Margin = New System.Windows.Forms.Padding(0)
        Me.Capture.Name = StringTable.GetString(-943650629)
        Me.Capture.NombreColumnaSeleccionada = String.Empty
        Me.Capture.Size = New System.Drawing.Size(679, 281)
        Me.Capture.TabIndex = 0
        '
        'PanelHeader
        '
        Me.PanelHeader.AutoSize = True
        Me.PanelHeader.Controls.Add(Me.LabelTitle)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = StringTable.GetString(-943650609)
        Me.PanelHeader.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.PanelHeader.Size = New System.Drawing.Size(679, 21)
        Me.PanelHeader.TabIndex = 6
        '
        'LabelTitle
        '
        Me.LabelTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTitle.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(5, 0)
        Me.LabelTitle.Name = StringTable.GetString(-943647950)
        Me.LabelTitle.Size = New System.Drawing.Size(669, 21)
        Me.LabelTitle.TabIndex = 5
        Me.LabelTitle.Text = StringTable.GetString(-943667795)
        Me.LabelTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelSubHeader
        '
        Me.PanelSubHeader.AutoSize = True
        Me.PanelSubHeader.Controls.Add(Me.PanelRow)
        Me.PanelSubHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSubHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelSubHeader.Name = StringTable.GetString(-943650587)
        Me.PanelSubHeader.Size = New System.Drawing.Size(679, 27)
        Me.PanelSubHeader.TabIndex = 0
        '
        'PanelRow
        '
        Me.PanelRow.AutoSize = True
        Me.PanelRow.Controls.Add(Me.PanelButtons)
        Me.PanelRow.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRow.Location = New System.Drawing.Point(0, 0)
        Me.PanelRow.Name = StringTable.GetString(-943710906)
        Me.PanelRow.Size = New System.Drawing.Size(679, 27)
        Me.PanelRow.TabIndex = 1
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.ButtonAccept)
        Me.PanelButtons.Controls.Add(Me.LabelButtonHint)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelButtons.Location = New System.Drawing.Point(0, 0)
        Me.PanelButtons.Name = StringTable.GetString(-943639195)
        Me.PanelButtons.Size = New System.Drawing.Size(679, 27)
        Me.PanelButtons.TabIndex = 1
        '
        'ButtonAccept
        '
        Me.ButtonAccept.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonAccept.Location = New System.Drawing.Point(169, 2)
        Me.ButtonAccept.Name = StringTable.GetString(-943639158)
        Me.ButtonAccept.Size = New System.Drawing.Size(318, 22)
        Me.ButtonAccept.TabIndex = 0
        Me.ButtonAccept.Text = StringTable.GetString(-943718069)
        Me.ButtonAccept.UseVisualStyleBackColor = False
        '
        'LabelButtonHint
        '
        Me.LabelButtonHint.Location = New System.Drawing.Point(3, 7)
        Me.LabelButtonHint.Name = StringTable.GetString(-943667754)
        Me.LabelButtonHint.Size = New System.Drawing.Size(160, 15)
        Me.LabelButtonHint.TabIndex = 1
        Me.LabelButtonHint.Text = StringTable.GetString(-943519318)
        Me.LabelButtonHint.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelPopup
        '
        Me.PanelPopup.Controls.Add(Me.ButtonPopupOk)
        Me.PanelPopup.Controls.Add(Me.ButtonPopupClose)
        Me.PanelPopup.Controls.Add(Me.ButtonPopupCancel)
        Me.PanelPopup.Controls.Add(Me.TextPopupValue)
        Me.PanelPopup.Controls.Add(Me.LabelPopupTitle)
        Me.PanelPopup.Location = New System.Drawing.Point(777, 29)
        Me.PanelPopup.Name = StringTable.GetString(-943653022)
        Me.PanelPopup.Size = New System.Drawing.Size(441, 164)
        Me.PanelPopup.TabIndex = 17
        Me.PanelPopup.TabStop = True
        Me.PanelPopup.Visible = False
        '
        'ButtonPopupOk
        '
        Me.ButtonPopupOk.ForeColor = System.Drawing.Color.Black
        Me.ButtonPopupOk.Location = New System.Drawing.Point(277, 138)
        Me.ButtonPopupOk.Name = StringTable.GetString(-943653002)
        Me.ButtonPopupOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonPopupOk.TabIndex = 1
        Me.ButtonPopupOk.Text = StringTable.GetString(-943652976)
        Me.ButtonPopupOk.UseVisualStyleBackColor = True
        '
        'ButtonPopupClose
        '
        Me.ButtonPopupClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonPopupClose.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPopupClose.ForeColor = System.Drawing.Color.Black
        Me.ButtonPopupClose.Location = New System.Drawing.Point(395, 1)
        Me.ButtonPopupClose.Name = StringTable.GetString(-943652960)
        Me.ButtonPopupClose.Size = New System.Drawing.Size(38, 19)
        Me.ButtonPopupClose.TabIndex = 3
        Me.ButtonPopupClose.TabStop = False
        Me.ButtonPopupClose.Text = StringTable.GetString(-943652917)
        Me.ButtonPopupClose.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonPopupClose.UseVisualStyleBackColor = True
        '
        'ButtonPopupCancel
        '
        Me.ButtonPopupCancel.ForeColor = System.Drawing.Color.Black
        Me.ButtonPopupCancel.Location = New System.Drawing.Point(358, 138)
        Me.ButtonPopupCancel.Name = StringTable.GetString(-943652925)
        Me.ButtonPopupCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonPopupCancel.TabIndex = 2
        Me.ButtonPopupCancel.Text = StringTable.GetString(-943685496)
        Me.ButtonPopupCancel.UseVisualStyleBackColor = True
        '
        'TextPopupValue
        '
        Me.TextPopupValue.Location = New System.Drawing.Point(6, 21)
        Me.TextPopupValue.MaxLength = 1000
        Me.TextPopupValue.Multiline = True
        Me.TextPopupValue.Name = StringTable.GetString(-943652884)
        Me.TextPopupValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextPopupValue.Size = New System.Drawing.Size(427, 114)
        Me.TextPopupValue.TabIndex = 0
        Me.TextPopupValue.TabStop = False
        Me.TextPopupValue.Tag = String.Empty
        '
        'LabelPopupTitle
        '
        Me.LabelPopupTitle.AutoSize = True
        Me.LabelPopupTitle.Location = New System.Drawing.Point(3, 5)
        Me.LabelPopupTitle.Name = StringTable.GetString(-943676204)
        Me.LabelPopupTitle.Size = New System.Drawing.Size(126, 13)
        Me.LabelPopupTitle.TabIndex = 0
        Me.LabelPopupTitle.Text = StringTable.GetString(-943653367)
        '
        'ToolStripActions
        '
        Me.ToolStripActions.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripActions.Location = New System.Drawing.Point(0, 13)
        Me.ToolStripActions.Name = StringTable.GetString(-943681590)
        Me.ToolStripActions.ShowItemToolTips = False
        Me.ToolStripActions.Size = New System.Drawing.Size(798, 25)
        Me.ToolStripActions.TabIndex = 18
        '
        'frm_srTomaLectura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.ToolStripActions)
        Me.Controls.Add(Me.PanelPopup)
        Me.Controls.Add(Me.PanelOuter)
        Me.Name = StringTable.GetString(-943641120)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelOuter, 0)
        Me.Controls.SetChildIndex(Me.PanelPopup, 0)
        Me.Controls.SetChildIndex(Me.ToolStripActions, 0)
        Me.PanelOuter.ResumeLayout(False)
        Me.PanelContent.ResumeLayout(False)
        Me.PanelContent.PerformLayout()
        Me.PanelCapture.ResumeLayout(False)
        Me.PanelCapture.PerformLayout()
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelSubHeader.ResumeLayout(False)
        Me.PanelSubHeader.PerformLayout()
        Me.PanelRow.ResumeLayout(False)
        Me.PanelButtons.ResumeLayout(False)
        Me.PanelPopup.ResumeLayout(False)
        Me.PanelPopup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOuter As System.Windows.Forms.Panel
    Friend WithEvents PanelContent As System.Windows.Forms.Panel
    Friend WithEvents PanelCapture As System.Windows.Forms.Panel
    Friend WithEvents Capture As objCaptura.Captura
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents PanelSubHeader As System.Windows.Forms.Panel
    Friend WithEvents PanelRow As System.Windows.Forms.Panel
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents ButtonAccept As System.Windows.Forms.Button
    Friend WithEvents LabelButtonHint As System.Windows.Forms.Label
    Friend WithEvents PanelPopup As System.Windows.Forms.Panel
    Friend WithEvents ButtonPopupOk As System.Windows.Forms.Button
    Friend WithEvents ButtonPopupClose As System.Windows.Forms.Button
    Friend WithEvents ButtonPopupCancel As System.Windows.Forms.Button
    Friend WithEvents TextPopupValue As System.Windows.Forms.TextBox
    Friend WithEvents LabelPopupTitle As System.Windows.Forms.Label
    Friend WithEvents ToolStripActions As System.Windows.Forms.ToolStrip
End Class
