<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkflowLineControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.grOpcionesVentana = New System.Windows.Forms.ToolStrip()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ItemListView = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'grOpcionesVentana
        '
        Me.grOpcionesVentana.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.grOpcionesVentana.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.grOpcionesVentana.Location = New System.Drawing.Point(0, 0)
        Me.grOpcionesVentana.Name = "grOpcionesVentana"
        Me.grOpcionesVentana.ShowItemToolTips = False
        Me.grOpcionesVentana.Size = New System.Drawing.Size(642, 25)
        Me.grOpcionesVentana.TabIndex = 23
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 1000
        '
        'ItemListView
        '
        Me.ItemListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ItemListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemListView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemListView.FullRowSelect = True
        Me.ItemListView.HideSelection = False
        Me.ItemListView.Location = New System.Drawing.Point(0, 0)
        Me.ItemListView.MultiSelect = False
        Me.ItemListView.Name = "ItemListView"
        Me.ItemListView.Size = New System.Drawing.Size(642, 429)
        Me.ItemListView.TabIndex = 24
        Me.ItemListView.UseCompatibleStateImageBehavior = False
        Me.ItemListView.View = System.Windows.Forms.View.Details
        '
        'WorkflowLineControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ItemListView)
        Me.Controls.Add(Me.grOpcionesVentana)
        Me.Name = "WorkflowLineControl"
        Me.Size = New System.Drawing.Size(642, 429)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grOpcionesVentana As System.Windows.Forms.ToolStrip
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ItemListView As System.Windows.Forms.ListView

End Class
