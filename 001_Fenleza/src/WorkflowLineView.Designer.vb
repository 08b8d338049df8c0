<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class WorkflowLineView
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DocumentList As System.Windows.Forms.ListView
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DocumentList = New System.Windows.Forms.ListView()
        Me.Toolbar = New System.Windows.Forms.ToolStrip()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'DocumentList
        '
        Me.DocumentList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DocumentList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentList.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DocumentList.FullRowSelect = True
        Me.DocumentList.HideSelection = False
        Me.DocumentList.Location = New System.Drawing.Point(10, 35)
        Me.DocumentList.MultiSelect = False
        Me.DocumentList.Name = "DocumentList"
        Me.DocumentList.Size = New System.Drawing.Size(696, 458)
        Me.DocumentList.TabIndex = 24
        Me.DocumentList.UseCompatibleStateImageBehavior = False
        Me.DocumentList.View = System.Windows.Forms.View.Details
        '
        'Toolbar
        '
        Me.Toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Location = New System.Drawing.Point(10, 10)
        Me.Toolbar.Name = "Toolbar"
        Me.Toolbar.ShowItemToolTips = False
        Me.Toolbar.Size = New System.Drawing.Size(696, 25)
        Me.Toolbar.TabIndex = 23
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 1000
        '
        'WorkflowLineView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.DocumentList)
        Me.Controls.Add(Me.Toolbar)
        Me.Name = "WorkflowLineView"
        Me.Size = New System.Drawing.Size(716, 503)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
