<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmFlujoTrabajoLaborVenta
    Inherits frmDatos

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
        Me.TopLeftPanel = New System.Windows.Forms.Panel()
        Me.TopLeftContent = New WorkflowView()
        Me.TopRightPanel = New System.Windows.Forms.Panel()
        Me.TopRightContent = New WorkflowView()
        Me.TopFarPanel = New System.Windows.Forms.Panel()
        Me.TopFarContent = New WorkflowView()
        Me.BottomRightPanel = New System.Windows.Forms.Panel()
        Me.ActivitiesControl = New ocxActividades()
        Me.CenterPanel = New System.Windows.Forms.Panel()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.SixthSelector = New WorkflowPanel()
        Me.MiddleRightPanel = New System.Windows.Forms.Panel()
        Me.FourthSelector = New WorkflowPanel()
        Me.MiddleLeftPanel = New System.Windows.Forms.Panel()
        Me.FifthSelector = New WorkflowPanel()
        Me.MiddlePanel = New System.Windows.Forms.Panel()
        Me.FirstSelector = New WorkflowPanel()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.SecondSelector = New WorkflowPanel()
        Me.UpperRightPanel = New System.Windows.Forms.Panel()
        Me.ThirdSelector = New WorkflowPanel()
        Me.TabCards = New objFichas.Fichas()
        Me.TopLeftPanel.SuspendLayout()
        Me.TopRightPanel.SuspendLayout()
        Me.TopFarPanel.SuspendLayout()
        Me.BottomRightPanel.SuspendLayout()
        Me.CenterPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.MiddleRightPanel.SuspendLayout()
        Me.MiddleLeftPanel.SuspendLayout()
        Me.MiddlePanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.UpperRightPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopLeftPanel
        '
        Me.TopLeftPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopLeftPanel.Controls.Add(Me.TopLeftContent)
        Me.TopLeftPanel.Location = New System.Drawing.Point(234, 113)
        Me.TopLeftPanel.Name = StringResolver.Decode(-2072616424)
        Me.TopLeftPanel.Size = New System.Drawing.Size(200, 100)
        Me.TopLeftPanel.TabIndex = 3
        '
        'TopLeftContent
        '
        Me.TopLeftContent.BackColor = System.Drawing.Color.Transparent
        Me.TopLeftContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopLeftContent.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftContent.Name = StringResolver.Decode(-2072639495)
        Me.TopLeftContent.Size = New System.Drawing.Size(198, 98)
        Me.TopLeftContent.TabIndex = 3
        '
        'TopRightPanel
        '
        Me.TopRightPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopRightPanel.Controls.Add(Me.TopRightContent)
        Me.TopRightPanel.Location = New System.Drawing.Point(460, 113)
        Me.TopRightPanel.Name = StringResolver.Decode(-2072617860)
        Me.TopRightPanel.Size = New System.Drawing.Size(200, 100)
        Me.TopRightPanel.TabIndex = 4
        '
        'TopRightContent
        '
        Me.TopRightContent.BackColor = System.Drawing.Color.Transparent
        Me.TopRightContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopRightContent.Location = New System.Drawing.Point(0, 0)
        Me.TopRightContent.Name = StringResolver.Decode(-2072639506)
        Me.TopRightContent.Size = New System.Drawing.Size(198, 98)
        Me.TopRightContent.TabIndex = 3
        '
        'TopFarPanel
        '
        Me.TopFarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopFarPanel.Controls.Add(Me.TopFarContent)
        Me.TopFarPanel.Location = New System.Drawing.Point(698, 113)
        Me.TopFarPanel.Name = StringResolver.Decode(-2072617476)
        Me.TopFarPanel.Size = New System.Drawing.Size(200, 100)
        Me.TopFarPanel.TabIndex = 4
        '
        'TopFarContent
        '
        Me.TopFarContent.BackColor = System.Drawing.Color.Transparent
        Me.TopFarContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopFarContent.Location = New System.Drawing.Point(0, 0)
        Me.TopFarContent.Name = StringResolver.Decode(-2072639529)
        Me.TopFarContent.Size = New System.Drawing.Size(198, 98)
        Me.TopFarContent.TabIndex = 3
        '
        'BottomRightPanel
        '
        Me.BottomRightPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomRightPanel.Controls.Add(Me.ActivitiesControl)
        Me.BottomRightPanel.Location = New System.Drawing.Point(711, 263)
        Me.BottomRightPanel.Name = StringResolver.Decode(-2072628711)
        Me.BottomRightPanel.Size = New System.Drawing.Size(200, 100)
        Me.BottomRightPanel.TabIndex = 5
        '
        'ActivitiesControl
        '
        Me.ActivitiesControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActivitiesControl.Location = New System.Drawing.Point(0, 0)
        Me.ActivitiesControl.Name = StringResolver.Decode(-2072639940)
        Me.ActivitiesControl.Size = New System.Drawing.Size(198, 98)
        Me.ActivitiesControl.TabIndex = 0
        '
        'CenterPanel
        '
        Me.CenterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CenterPanel.Controls.Add(Me.LeftPanel)
        Me.CenterPanel.Controls.Add(Me.MiddleRightPanel)
        Me.CenterPanel.Controls.Add(Me.MiddleLeftPanel)
        Me.CenterPanel.Controls.Add(Me.MiddlePanel)
        Me.CenterPanel.Controls.Add(Me.RightPanel)
        Me.CenterPanel.Controls.Add(Me.UpperRightPanel)
        Me.CenterPanel.Controls.Add(Me.TabCards)
        Me.CenterPanel.Location = New System.Drawing.Point(77, 23)
        Me.CenterPanel.Name = StringResolver.Decode(-2072639967)
        Me.CenterPanel.Size = New System.Drawing.Size(583, 324)
        Me.CenterPanel.TabIndex = 6
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.SixthSelector)
        Me.LeftPanel.Location = New System.Drawing.Point(344, 251)
        Me.LeftPanel.Name = StringResolver.Decode(-2072639984)
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.LeftPanel.Size = New System.Drawing.Size(135, 45)
        Me.LeftPanel.TabIndex = 7
        '
        'SixthSelector
        '
        Me.SixthSelector.BackColor = System.Drawing.SystemColors.Window
        Me.SixthSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SixthSelector.Location = New System.Drawing.Point(10, 10)
        Me.SixthSelector.Name = StringResolver.Decode(-2072639995)
        Me.SixthSelector.Size = New System.Drawing.Size(115, 25)
        Me.SixthSelector.TabIndex = 1
        '
        'MiddleRightPanel
        '
        Me.MiddleRightPanel.Controls.Add(Me.FourthSelector)
        Me.MiddleRightPanel.Location = New System.Drawing.Point(399, 145)
        Me.MiddleRightPanel.Name = StringResolver.Decode(-2072639903)
        Me.MiddleRightPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MiddleRightPanel.Size = New System.Drawing.Size(135, 45)
        Me.MiddleRightPanel.TabIndex = 7
        '
        'FourthSelector
        '
        Me.FourthSelector.BackColor = System.Drawing.SystemColors.Window
        Me.FourthSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FourthSelector.Location = New System.Drawing.Point(10, 10)
        Me.FourthSelector.Name = StringResolver.Decode(-2072639918)
        Me.FourthSelector.Size = New System.Drawing.Size(115, 25)
        Me.FourthSelector.TabIndex = 1
        '
        'MiddleLeftPanel
        '
        Me.MiddleLeftPanel.Controls.Add(Me.FifthSelector)
        Me.MiddleLeftPanel.Location = New System.Drawing.Point(224, 140)
        Me.MiddleLeftPanel.Name = StringResolver.Decode(-2072639810)
        Me.MiddleLeftPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MiddleLeftPanel.Size = New System.Drawing.Size(135, 45)
        Me.MiddleLeftPanel.TabIndex = 6
        '
        'FifthSelector
        '
        Me.FifthSelector.BackColor = System.Drawing.SystemColors.Window
        Me.FifthSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FifthSelector.Location = New System.Drawing.Point(10, 10)
        Me.FifthSelector.Name = StringResolver.Decode(-2072639837)
        Me.FifthSelector.Size = New System.Drawing.Size(115, 25)
        Me.FifthSelector.TabIndex = 1
        '
        'MiddlePanel
        '
        Me.MiddlePanel.Controls.Add(Me.FirstSelector)
        Me.MiddlePanel.Location = New System.Drawing.Point(459, 26)
        Me.MiddlePanel.Name = StringResolver.Decode(-2072639857)
        Me.MiddlePanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MiddlePanel.Size = New System.Drawing.Size(135, 45)
        Me.MiddlePanel.TabIndex = 5
        '
        'FirstSelector
        '
        Me.FirstSelector.BackColor = System.Drawing.SystemColors.Window
        Me.FirstSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FirstSelector.Location = New System.Drawing.Point(10, 10)
        Me.FirstSelector.Name = StringResolver.Decode(-2072639760)
        Me.FirstSelector.Size = New System.Drawing.Size(115, 25)
        Me.FirstSelector.TabIndex = 1
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.SecondSelector)
        Me.RightPanel.Location = New System.Drawing.Point(318, 26)
        Me.RightPanel.Name = StringResolver.Decode(-2072639780)
        Me.RightPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.RightPanel.Size = New System.Drawing.Size(135, 45)
        Me.RightPanel.TabIndex = 5
        '
        'SecondSelector
        '
        Me.SecondSelector.BackColor = System.Drawing.SystemColors.Window
        Me.SecondSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondSelector.Location = New System.Drawing.Point(10, 10)
        Me.SecondSelector.Name = StringResolver.Decode(-2072639807)
        Me.SecondSelector.Size = New System.Drawing.Size(115, 25)
        Me.SecondSelector.TabIndex = 1
        '
        'UpperRightPanel
        '
        Me.UpperRightPanel.Controls.Add(Me.ThirdSelector)
        Me.UpperRightPanel.Location = New System.Drawing.Point(157, 3)
        Me.UpperRightPanel.Name = StringResolver.Decode(-2072641235)
        Me.UpperRightPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.UpperRightPanel.Size = New System.Drawing.Size(135, 45)
        Me.UpperRightPanel.TabIndex = 4
        '
        'ThirdSelector
        '
        Me.ThirdSelector.BackColor = System.Drawing.SystemColors.Window
        Me.ThirdSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThirdSelector.Location = New System.Drawing.Point(10, 10)
        Me.ThirdSelector.Name = StringResolver.Decode(-2072641250)
        Me.ThirdSelector.Size = New System.Drawing.Size(115, 25)
        Me.ThirdSelector.TabIndex = 0
        '
        'TabCards
        '
        Me.TabCards.BackColor = System.Drawing.Color.White
        Me.TabCards.Dibujar = False
        Me.TabCards.Dock = System.Windows.Forms.DockStyle.Left
        Me.TabCards.Location = New System.Drawing.Point(0, 0)
        Me.TabCards.Name = StringResolver.Decode(-2072641158)
        Me.TabCards.Size = New System.Drawing.Size(140, 322)
        Me.TabCards.TabIndex = 3
        '
        'frmFlujoTrabajoLaborVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(777, 393)
        Me.Controls.Add(Me.CenterPanel)
        Me.Controls.Add(Me.BottomRightPanel)
        Me.Controls.Add(Me.TopFarPanel)
        Me.Controls.Add(Me.TopRightPanel)
        Me.Controls.Add(Me.TopLeftPanel)
        Me.Name = StringResolver.Decode(-2072641183)
        Me.Controls.SetChildIndex(Me.TopLeftPanel, 0)
        Me.Controls.SetChildIndex(Me.TopRightPanel, 0)
        Me.Controls.SetChildIndex(Me.TopFarPanel, 0)
        Me.Controls.SetChildIndex(Me.BottomRightPanel, 0)
        Me.Controls.SetChildIndex(Me.CenterPanel, 0)
        Me.TopLeftPanel.ResumeLayout(False)
        Me.TopRightPanel.ResumeLayout(False)
        Me.TopFarPanel.ResumeLayout(False)
        Me.BottomRightPanel.ResumeLayout(False)
        Me.CenterPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.MiddleRightPanel.ResumeLayout(False)
        Me.MiddleLeftPanel.ResumeLayout(False)
        Me.MiddlePanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.UpperRightPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopLeftPanel As System.Windows.Forms.Panel
    Friend WithEvents TopLeftContent As WorkflowView
    Friend WithEvents TopRightPanel As System.Windows.Forms.Panel
    Friend WithEvents TopRightContent As WorkflowView
    Friend WithEvents TopFarPanel As System.Windows.Forms.Panel
    Friend WithEvents TopFarContent As WorkflowView
    Friend WithEvents BottomRightPanel As System.Windows.Forms.Panel
    Friend WithEvents ActivitiesControl As ocxActividades
    Friend WithEvents CenterPanel As System.Windows.Forms.Panel
    Friend WithEvents TabCards As objFichas.Fichas
    Friend WithEvents MiddlePanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents UpperRightPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstSelector As WorkflowPanel
    Friend WithEvents SecondSelector As WorkflowPanel
    Friend WithEvents ThirdSelector As WorkflowPanel
    Friend WithEvents MiddleRightPanel As System.Windows.Forms.Panel
    Friend WithEvents FourthSelector As WorkflowPanel
    Friend WithEvents MiddleLeftPanel As System.Windows.Forms.Panel
    Friend WithEvents FifthSelector As WorkflowPanel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents SixthSelector As WorkflowPanel

End Class
