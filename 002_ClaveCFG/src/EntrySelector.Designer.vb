<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EntrySelector
    Inherits System.Windows.Forms.UserControl

    'Necesaria para el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.ItemList = New System.Windows.Forms.ListBox
        Me.RightPanel = New System.Windows.Forms.Panel
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.ContentPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.HeaderPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 10)
        Me.ContentPanel.Size = New System.Drawing.Size(683, 406)
        Me.ContentPanel.TabIndex = 8
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.LeftPanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(5, 5)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(673, 229)
        Me.HeaderPanel.TabIndex = 0
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.ItemList)
        Me.LeftPanel.Controls.Add(Me.RightPanel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(371, 229)
        Me.LeftPanel.TabIndex = 1
        '
        'ItemList
        '
        Me.ItemList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItemList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemList.FormattingEnabled = True
        Me.ItemList.IntegralHeight = False
        Me.ItemList.ItemHeight = 15
        Me.ItemList.Location = New System.Drawing.Point(0, 0)
        Me.ItemList.Name = "ItemList"
        Me.ItemList.Size = New System.Drawing.Size(334, 229)
        Me.ItemList.Sorted = True
        Me.ItemList.TabIndex = 15
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.RemoveButton)
        Me.RightPanel.Controls.Add(Me.AddButton)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightPanel.Location = New System.Drawing.Point(334, 0)
        Me.RightPanel.Name = "RightPanel"
        Me.RightPanel.Size = New System.Drawing.Size(37, 229)
        Me.RightPanel.TabIndex = 14
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Location = New System.Drawing.Point(6, 25)
        Me.RemoveButton.Name = "RemoveButton01"
        Me.RemoveButton.Size = New System.Drawing.Size(27, 23)
        Me.RemoveButton.TabIndex = 4
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.Location = New System.Drawing.Point(6, 3)
        Me.AddButton.Name = "AddButton01"
        Me.AddButton.Size = New System.Drawing.Size(27, 23)
        Me.AddButton.TabIndex = 3
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'EntrySelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ContentPanel)
        Me.Name = "EntrySelector"
        Me.Size = New System.Drawing.Size(683, 406)
        Me.ContentPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ItemList As System.Windows.Forms.ListBox
End Class
