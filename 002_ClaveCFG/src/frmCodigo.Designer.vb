<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCodigo
    Inherits ClaveCFG.frmDatos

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
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.PanelContent = New System.Windows.Forms.Panel
        Me.PanelHidden = New System.Windows.Forms.Panel
        Me.ButtonFooter = New System.Windows.Forms.Button
        Me.TextHeader = New System.Windows.Forms.TextBox
        Me.LabelHeader = New System.Windows.Forms.Label
        Me.PanelFooter = New System.Windows.Forms.Panel
        Me.ButtonAction = New System.Windows.Forms.Button
        Me.LabelFooter = New System.Windows.Forms.Label
        Me.TextFooter = New System.Windows.Forms.TextBox
        Me.PanelSecondary = New System.Windows.Forms.Panel
        Me.ButtonSearch = New System.Windows.Forms.Button
        Me.LabelSecondary = New System.Windows.Forms.Label
        Me.TextSecondary = New System.Windows.Forms.TextBox
        Me.PanelFields = New System.Windows.Forms.Panel
        Me.TextDigits = New System.Windows.Forms.TextBox
        Me.LabelNumber = New System.Windows.Forms.Label
        Me.LabelDigits = New System.Windows.Forms.Label
        Me.PanelRadio = New System.Windows.Forms.Panel
        Me.RadioFirstOption = New System.Windows.Forms.RadioButton
        Me.RadioSecondOption = New System.Windows.Forms.RadioButton
        Me.PanelHeader = New System.Windows.Forms.Panel
        Me.LabelCaption = New System.Windows.Forms.Label
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.LabelDescription = New System.Windows.Forms.Label
        Me.TextCode = New System.Windows.Forms.TextBox
        Me.PanelLists = New System.Windows.Forms.Panel
        Me.ListViewFirst = New System.Windows.Forms.ListView
        Me.ToolStripFirst = New System.Windows.Forms.ToolStrip
        Me.PanelSecondList = New System.Windows.Forms.Panel
        Me.ListViewSecond = New System.Windows.Forms.ListView
        Me.ToolStripSecond = New System.Windows.Forms.ToolStrip
        Me.ToolStripBottom = New System.Windows.Forms.ToolStrip
        Me.PanelMain.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.PanelHidden.SuspendLayout()
        Me.PanelFooter.SuspendLayout()
        Me.PanelSecondary.SuspendLayout()
        Me.PanelFields.SuspendLayout()
        Me.PanelRadio.SuspendLayout()
        Me.PanelHeader.SuspendLayout()
        Me.PanelLists.SuspendLayout()
        Me.PanelSecondList.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.BackColor = System.Drawing.SystemColors.Control
        Me.PanelMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMain.Controls.Add(Me.PanelContent)
        Me.PanelMain.Location = New System.Drawing.Point(168, 55)
        Me.PanelMain.Name = StringResolver.Decode(-2072616424)
        Me.PanelMain.Size = New System.Drawing.Size(587, 262)
        Me.PanelMain.TabIndex = 0
        '
        'PanelContent
        '
        Me.PanelContent.AutoScroll = True
        Me.PanelContent.BackColor = System.Drawing.SystemColors.Window
        Me.PanelContent.Controls.Add(Me.PanelHidden)
        Me.PanelContent.Controls.Add(Me.PanelFooter)
        Me.PanelContent.Controls.Add(Me.PanelSecondary)
        Me.PanelContent.Controls.Add(Me.PanelFields)
        Me.PanelContent.Controls.Add(Me.PanelHeader)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(0, 0)
        Me.PanelContent.Name = StringResolver.Decode(-2072616437)
        Me.PanelContent.Size = New System.Drawing.Size(585, 260)
        Me.PanelContent.TabIndex = 0
        '
        'PanelHidden
        '
        Me.PanelHidden.AutoSize = True
        Me.PanelHidden.Controls.Add(Me.ButtonFooter)
        Me.PanelHidden.Controls.Add(Me.TextHeader)
        Me.PanelHidden.Controls.Add(Me.LabelHeader)
        Me.PanelHidden.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHidden.Location = New System.Drawing.Point(0, 194)
        Me.PanelHidden.Name = StringResolver.Decode(-2072629563)
        Me.PanelHidden.Size = New System.Drawing.Size(585, 45)
        Me.PanelHidden.TabIndex = 4
        Me.PanelHidden.Visible = False
        '
        'ButtonFooter
        '
        Me.ButtonFooter.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFooter.Location = New System.Drawing.Point(439, 3)
        Me.ButtonFooter.Name = StringResolver.Decode(-2072610195)
        Me.ButtonFooter.Size = New System.Drawing.Size(27, 23)
        Me.ButtonFooter.TabIndex = 3
        Me.ButtonFooter.UseVisualStyleBackColor = False
        '
        'TextHeader
        '
        Me.TextHeader.BackColor = System.Drawing.Color.White
        Me.TextHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextHeader.Location = New System.Drawing.Point(172, 3)
        Me.TextHeader.Name = StringResolver.Decode(-2072631007)
        Me.TextHeader.ReadOnly = True
        Me.TextHeader.Size = New System.Drawing.Size(261, 20)
        Me.TextHeader.TabIndex = 2
        Me.TextHeader.Tag = ""
        '
        'LabelHeader
        '
        Me.LabelHeader.Location = New System.Drawing.Point(6, 6)
        Me.LabelHeader.Name = StringResolver.Decode(-2072609562)
        Me.LabelHeader.Size = New System.Drawing.Size(160, 39)
        Me.LabelHeader.TabIndex = 4
        Me.LabelHeader.Text = "Formato:"
        Me.LabelHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelFooter
        '
        Me.PanelFooter.AutoSize = True
        Me.PanelFooter.Controls.Add(Me.ButtonAction)
        Me.PanelFooter.Controls.Add(Me.LabelFooter)
        Me.PanelFooter.Controls.Add(Me.TextFooter)
        Me.PanelFooter.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFooter.Location = New System.Drawing.Point(0, 165)
        Me.PanelFooter.Name = StringResolver.Decode(-2072630959)
        Me.PanelFooter.Size = New System.Drawing.Size(585, 29)
        Me.PanelFooter.TabIndex = 3
        Me.PanelFooter.Tag = ""
        '
        'ButtonAction
        '
        Me.ButtonAction.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAction.Location = New System.Drawing.Point(439, 3)
        Me.ButtonAction.Name = StringResolver.Decode(-2072611362)
        Me.ButtonAction.Size = New System.Drawing.Size(27, 23)
        Me.ButtonAction.TabIndex = 1
        Me.ButtonAction.UseVisualStyleBackColor = False
        '
        'LabelFooter
        '
        Me.LabelFooter.Location = New System.Drawing.Point(6, 6)
        Me.LabelFooter.Name = StringResolver.Decode(-2072610959)
        Me.LabelFooter.Size = New System.Drawing.Size(160, 15)
        Me.LabelFooter.TabIndex = 4
        Me.LabelFooter.Text = "Unidad:"
        Me.LabelFooter.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextFooter
        '
        Me.TextFooter.BackColor = System.Drawing.Color.White
        Me.TextFooter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextFooter.Location = New System.Drawing.Point(172, 3)
        Me.TextFooter.Name = StringResolver.Decode(-2072630887)
        Me.TextFooter.ReadOnly = True
        Me.TextFooter.Size = New System.Drawing.Size(261, 20)
        Me.TextFooter.TabIndex = 0
        Me.TextFooter.Tag = ""
        '
        'PanelSecondary
        '
        Me.PanelSecondary.AutoSize = True
        Me.PanelSecondary.Controls.Add(Me.ButtonSearch)
        Me.PanelSecondary.Controls.Add(Me.LabelSecondary)
        Me.PanelSecondary.Controls.Add(Me.TextSecondary)
        Me.PanelSecondary.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSecondary.Location = New System.Drawing.Point(0, 136)
        Me.PanelSecondary.Name = StringResolver.Decode(-2072630785)
        Me.PanelSecondary.Size = New System.Drawing.Size(585, 29)
        Me.PanelSecondary.TabIndex = 2
        Me.PanelSecondary.Tag = ""
        '
        'ButtonSearch
        '
        Me.ButtonSearch.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonSearch.Location = New System.Drawing.Point(439, 3)
        Me.ButtonSearch.Name = StringResolver.Decode(-2072608955)
        Me.ButtonSearch.Size = New System.Drawing.Size(27, 23)
        Me.ButtonSearch.TabIndex = 1
        Me.ButtonSearch.UseVisualStyleBackColor = False
        '
        'LabelSecondary
        '
        Me.LabelSecondary.Location = New System.Drawing.Point(6, 6)
        Me.LabelSecondary.Name = StringResolver.Decode(-2072609833)
        Me.LabelSecondary.Size = New System.Drawing.Size(160, 15)
        Me.LabelSecondary.TabIndex = 4
        Me.LabelSecondary.Text = "Abrev. Unidad:"
        Me.LabelSecondary.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextSecondary
        '
        Me.TextSecondary.BackColor = System.Drawing.Color.White
        Me.TextSecondary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSecondary.Location = New System.Drawing.Point(172, 3)
        Me.TextSecondary.Name = StringResolver.Decode(-2072630826)
        Me.TextSecondary.ReadOnly = True
        Me.TextSecondary.Size = New System.Drawing.Size(261, 20)
        Me.TextSecondary.TabIndex = 0
        Me.TextSecondary.Tag = ""
        '
        'PanelFields
        '
        Me.PanelFields.AutoSize = True
        Me.PanelFields.Controls.Add(Me.TextDigits)
        Me.PanelFields.Controls.Add(Me.LabelNumber)
        Me.PanelFields.Controls.Add(Me.LabelDigits)
        Me.PanelFields.Controls.Add(Me.PanelRadio)
        Me.PanelFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFields.Location = New System.Drawing.Point(0, 62)
        Me.PanelFields.Name = StringResolver.Decode(-2072631248)
        Me.PanelFields.Size = New System.Drawing.Size(585, 74)
        Me.PanelFields.TabIndex = 1
        '
        'TextDigits
        '
        Me.TextDigits.Location = New System.Drawing.Point(172, 3)
        Me.TextDigits.Name = StringResolver.Decode(-2072624876)
        Me.TextDigits.Size = New System.Drawing.Size(34, 20)
        Me.TextDigits.TabIndex = 0
        Me.TextDigits.Tag = "I"
        '
        'LabelNumber
        '
        Me.LabelNumber.Location = New System.Drawing.Point(6, 35)
        Me.LabelNumber.Name = StringResolver.Decode(-2072608917)
        Me.LabelNumber.Size = New System.Drawing.Size(160, 15)
        Me.LabelNumber.TabIndex = 0
        Me.LabelNumber.Text = "Longitud Folio:"
        Me.LabelNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelDigits
        '
        Me.LabelDigits.Location = New System.Drawing.Point(6, 5)
        Me.LabelDigits.Name = StringResolver.Decode(-2072624748)
        Me.LabelDigits.Size = New System.Drawing.Size(160, 15)
        Me.LabelDigits.TabIndex = 7
        Me.LabelDigits.Text = "Reinicio de Folio:"
        Me.LabelDigits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelRadio
        '
        Me.PanelRadio.Controls.Add(Me.RadioFirstOption)
        Me.PanelRadio.Controls.Add(Me.RadioSecondOption)
        Me.PanelRadio.Location = New System.Drawing.Point(172, 31)
        Me.PanelRadio.Name = StringResolver.Decode(-2072631195)
        Me.PanelRadio.Size = New System.Drawing.Size(200, 40)
        Me.PanelRadio.TabIndex = 1
        Me.PanelRadio.Tag = "CT"
        '
        'RadioFirstOption
        '
        Me.RadioFirstOption.AutoSize = True
        Me.RadioFirstOption.Location = New System.Drawing.Point(0, 23)
        Me.RadioFirstOption.Name = StringResolver.Decode(-2072631109)
        Me.RadioFirstOption.Size = New System.Drawing.Size(78, 17)
        Me.RadioFirstOption.TabIndex = 1
        Me.RadioFirstOption.TabStop = True
        Me.RadioFirstOption.Text = "Permitir: L"
        Me.RadioFirstOption.UseVisualStyleBackColor = True
        '
        'RadioSecondOption
        '
        Me.RadioSecondOption.AutoSize = True
        Me.RadioSecondOption.Location = New System.Drawing.Point(0, 0)
        Me.RadioSecondOption.Name = StringResolver.Decode(-2072631152)
        Me.RadioSecondOption.Size = New System.Drawing.Size(60, 17)
        Me.RadioSecondOption.TabIndex = 0
        Me.RadioSecondOption.TabStop = True
        Me.RadioSecondOption.Text = "Saltos: "
        Me.RadioSecondOption.UseVisualStyleBackColor = True
        '
        'PanelHeader
        '
        Me.PanelHeader.AutoSize = True
        Me.PanelHeader.Controls.Add(Me.LabelCaption)
        Me.PanelHeader.Controls.Add(Me.LabelTitle)
        Me.PanelHeader.Controls.Add(Me.LabelDescription)
        Me.PanelHeader.Controls.Add(Me.TextCode)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = StringResolver.Decode(-2072631051)
        Me.PanelHeader.Size = New System.Drawing.Size(585, 62)
        Me.PanelHeader.TabIndex = 0
        '
        'LabelCaption
        '
        Me.LabelCaption.Location = New System.Drawing.Point(6, 16)
        Me.LabelCaption.Name = StringResolver.Decode(-2072616362)
        Me.LabelCaption.Size = New System.Drawing.Size(160, 15)
        Me.LabelCaption.TabIndex = 0
        Me.LabelCaption.Text = "Objeto por Codificar:"
        Me.LabelCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelTitle
        '
        Me.LabelTitle.AutoSize = True
        Me.LabelTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(172, 16)
        Me.LabelTitle.Name = StringResolver.Decode(-2072631077)
        Me.LabelTitle.Size = New System.Drawing.Size(50, 13)
        Me.LabelTitle.TabIndex = 5
        Me.LabelTitle.Text = "Objeto por Codificar:"
        '
        'LabelDescription
        '
        Me.LabelDescription.Location = New System.Drawing.Point(6, 41)
        Me.LabelDescription.Name = StringResolver.Decode(-2072608979)
        Me.LabelDescription.Size = New System.Drawing.Size(160, 15)
        Me.LabelDescription.TabIndex = 0
        Me.LabelDescription.Text = "Máximo de Contenidos:"
        Me.LabelDescription.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextCode
        '
        Me.TextCode.Location = New System.Drawing.Point(172, 39)
        Me.TextCode.MaxLength = 10
        Me.TextCode.Name = StringResolver.Decode(-2072609614)
        Me.TextCode.Size = New System.Drawing.Size(95, 20)
        Me.TextCode.TabIndex = 0
        Me.TextCode.Tag = "I"
        '
        'PanelLists
        '
        Me.PanelLists.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLists.Controls.Add(Me.ListViewFirst)
        Me.PanelLists.Controls.Add(Me.ToolStripFirst)
        Me.PanelLists.Location = New System.Drawing.Point(742, 67)
        Me.PanelLists.Name = StringResolver.Decode(-2072617860)
        Me.PanelLists.Size = New System.Drawing.Size(587, 100)
        Me.PanelLists.TabIndex = 4
        '
        'ListViewFirst
        '
        Me.ListViewFirst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewFirst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewFirst.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListViewFirst.FullRowSelect = True
        Me.ListViewFirst.HideSelection = False
        Me.ListViewFirst.Location = New System.Drawing.Point(0, 25)
        Me.ListViewFirst.MultiSelect = False
        Me.ListViewFirst.Name = StringResolver.Decode(-2072630498)
        Me.ListViewFirst.Size = New System.Drawing.Size(585, 73)
        Me.ListViewFirst.TabIndex = 1
        Me.ListViewFirst.UseCompatibleStateImageBehavior = False
        Me.ListViewFirst.View = System.Windows.Forms.View.Details
        '
        'ToolStripFirst
        '
        Me.ToolStripFirst.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripFirst.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripFirst.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripFirst.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripFirst.Name = StringResolver.Decode(-2072630525)
        Me.ToolStripFirst.ShowItemToolTips = False
        Me.ToolStripFirst.Size = New System.Drawing.Size(585, 25)
        Me.ToolStripFirst.TabIndex = 2
        '
        'PanelSecondList
        '
        Me.PanelSecondList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSecondList.Controls.Add(Me.ListViewSecond)
        Me.PanelSecondList.Controls.Add(Me.ToolStripSecond)
        Me.PanelSecondList.Location = New System.Drawing.Point(733, 291)
        Me.PanelSecondList.Name = StringResolver.Decode(-2072617476)
        Me.PanelSecondList.Size = New System.Drawing.Size(587, 100)
        Me.PanelSecondList.TabIndex = 5
        '
        'ListViewSecond
        '
        Me.ListViewSecond.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewSecond.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewSecond.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListViewSecond.FullRowSelect = True
        Me.ListViewSecond.HideSelection = False
        Me.ListViewSecond.Location = New System.Drawing.Point(0, 25)
        Me.ListViewSecond.MultiSelect = False
        Me.ListViewSecond.Name = StringResolver.Decode(-2072630402)
        Me.ListViewSecond.Size = New System.Drawing.Size(585, 73)
        Me.ListViewSecond.TabIndex = 1
        Me.ListViewSecond.UseCompatibleStateImageBehavior = False
        Me.ListViewSecond.View = System.Windows.Forms.View.Details
        '
        'ToolStripSecond
        '
        Me.ToolStripSecond.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripSecond.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSecond.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripSecond.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripSecond.Name = StringResolver.Decode(-2072630427)
        Me.ToolStripSecond.ShowItemToolTips = False
        Me.ToolStripSecond.Size = New System.Drawing.Size(585, 25)
        Me.ToolStripSecond.TabIndex = 2
        '
        'ToolStripBottom
        '
        Me.ToolStripBottom.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripBottom.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripBottom.Location = New System.Drawing.Point(0, 27)
        Me.ToolStripBottom.Name = StringResolver.Decode(-2072621807)
        Me.ToolStripBottom.ShowItemToolTips = False
        Me.ToolStripBottom.Size = New System.Drawing.Size(634, 25)
        Me.ToolStripBottom.TabIndex = 6
        '
        'frmCodigo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(634, 307)
        Me.Controls.Add(Me.ToolStripBottom)
        Me.Controls.Add(Me.PanelSecondList)
        Me.Controls.Add(Me.PanelLists)
        Me.Controls.Add(Me.PanelMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmCodigo"
        Me.Controls.SetChildIndex(Me.PanelMain, 0)
        Me.Controls.SetChildIndex(Me.PanelLists, 0)
        Me.Controls.SetChildIndex(Me.PanelSecondList, 0)
        Me.Controls.SetChildIndex(Me.ToolStripBottom, 0)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelContent.ResumeLayout(False)
        Me.PanelContent.PerformLayout()
        Me.PanelHidden.ResumeLayout(False)
        Me.PanelHidden.PerformLayout()
        Me.PanelFooter.ResumeLayout(False)
        Me.PanelFooter.PerformLayout()
        Me.PanelSecondary.ResumeLayout(False)
        Me.PanelSecondary.PerformLayout()
        Me.PanelFields.ResumeLayout(False)
        Me.PanelFields.PerformLayout()
        Me.PanelRadio.ResumeLayout(False)
        Me.PanelRadio.PerformLayout()
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        Me.PanelLists.ResumeLayout(False)
        Me.PanelLists.PerformLayout()
        Me.PanelSecondList.ResumeLayout(False)
        Me.PanelSecondList.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PanelContent As System.Windows.Forms.Panel
    Friend WithEvents LabelCaption As System.Windows.Forms.Label
    Friend WithEvents PanelRadio As System.Windows.Forms.Panel
    Friend WithEvents RadioFirstOption As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSecondOption As System.Windows.Forms.RadioButton
    Friend WithEvents TextCode As System.Windows.Forms.TextBox
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents LabelNumber As System.Windows.Forms.Label
    Friend WithEvents PanelLists As System.Windows.Forms.Panel
    Friend WithEvents ListViewFirst As System.Windows.Forms.ListView
    Friend WithEvents ToolStripFirst As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelSecondary As System.Windows.Forms.Panel
    Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents LabelSecondary As System.Windows.Forms.Label
    Friend WithEvents TextSecondary As System.Windows.Forms.TextBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents PanelFields As System.Windows.Forms.Panel
    Friend WithEvents TextDigits As System.Windows.Forms.TextBox
    Friend WithEvents LabelDigits As System.Windows.Forms.Label
    Friend WithEvents PanelSecondList As System.Windows.Forms.Panel
    Friend WithEvents ListViewSecond As System.Windows.Forms.ListView
    Friend WithEvents ToolStripSecond As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripBottom As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend WithEvents PanelFooter As System.Windows.Forms.Panel
    Friend WithEvents ButtonAction As System.Windows.Forms.Button
    Friend WithEvents LabelFooter As System.Windows.Forms.Label
    Friend WithEvents TextFooter As System.Windows.Forms.TextBox
    Friend WithEvents ButtonFooter As System.Windows.Forms.Button
    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend WithEvents TextHeader As System.Windows.Forms.TextBox
    Friend WithEvents PanelHidden As System.Windows.Forms.Panel
End Class
