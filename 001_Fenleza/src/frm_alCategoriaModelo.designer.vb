<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alCategoriaModelo
    Inherits Fenleza.frmDatos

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
        Me.PanelContainer = New System.Windows.Forms.Panel()
        Me.PanelScroll = New System.Windows.Forms.Panel()
        Me.PanelTree = New System.Windows.Forms.Panel()
        Me.TreeCategories = New System.Windows.Forms.TreeView()
        Me.LabelTreeTitle = New System.Windows.Forms.Label()
        Me.PanelChecks = New System.Windows.Forms.Panel()
        Me.ListChecks = New System.Windows.Forms.CheckedListBox()
        Me.LabelChecksTitle = New System.Windows.Forms.Label()
        Me.LabelHidden = New System.Windows.Forms.Label()
        Me.LabelSubtitle = New System.Windows.Forms.Label()
        Me.PanelHeader = New System.Windows.Forms.Panel()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.LabelNameCaption = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.PanelDocumentation = New System.Windows.Forms.Panel()
        Me.DocumentationControl = New DrataLor.ocxDocumentacion()
        Me.PanelCapture = New System.Windows.Forms.Panel()
        Me.CaptureControl = New objCaptura.Captura()
        Me.PanelContainer.SuspendLayout()
        Me.PanelScroll.SuspendLayout()
        Me.PanelTree.SuspendLayout()
        Me.PanelChecks.SuspendLayout()
        Me.PanelHeader.SuspendLayout()
        Me.PanelDocumentation.SuspendLayout()
        Me.PanelCapture.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelContainer
        '
        Me.PanelContainer.BackColor = System.Drawing.SystemColors.Control
        Me.PanelContainer.Controls.Add(Me.PanelScroll)
        Me.PanelContainer.Location = New System.Drawing.Point(106, 59)
        Me.PanelContainer.Name = StringTable.GetString(-943684543)
        Me.PanelContainer.Size = New System.Drawing.Size(587, 208)
        Me.PanelContainer.TabIndex = 7
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.BackColor = System.Drawing.SystemColors.Window
        Me.PanelScroll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelScroll.Controls.Add(Me.PanelTree)
        Me.PanelScroll.Controls.Add(Me.PanelChecks)
        Me.PanelScroll.Controls.Add(Me.LabelHidden)
        Me.PanelScroll.Controls.Add(Me.LabelSubtitle)
        Me.PanelScroll.Controls.Add(Me.PanelHeader)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = StringTable.GetString(-943667909)
        Me.PanelScroll.Size = New System.Drawing.Size(587, 208)
        Me.PanelScroll.TabIndex = 0
        '
        'PanelTree
        '
        Me.PanelTree.AutoSize = True
        Me.PanelTree.Controls.Add(Me.TreeCategories)
        Me.PanelTree.Controls.Add(Me.LabelTreeTitle)
        Me.PanelTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTree.Location = New System.Drawing.Point(0, 35)
        Me.PanelTree.Name = StringTable.GetString(-943667892)
        Me.PanelTree.Padding = New System.Windows.Forms.Padding(0, 0, 10, 10)
        Me.PanelTree.Size = New System.Drawing.Size(585, 71)
        Me.PanelTree.TabIndex = 1
        '
        'TreeCategories
        '
        Me.TreeCategories.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeCategories.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeCategories.HideSelection = False
        Me.TreeCategories.HotTracking = True
        Me.TreeCategories.Location = New System.Drawing.Point(169, 0)
        Me.TreeCategories.Name = StringTable.GetString(-943667887)
        Me.TreeCategories.Size = New System.Drawing.Size(406, 61)
        Me.TreeCategories.TabIndex = 0
        Me.TreeCategories.TabStop = False
        '
        'LabelTreeTitle
        '
        Me.LabelTreeTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelTreeTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelTreeTitle.Name = StringTable.GetString(-943676248)
        Me.LabelTreeTitle.Padding = New System.Windows.Forms.Padding(0, 2, 3, 0)
        Me.LabelTreeTitle.Size = New System.Drawing.Size(169, 61)
        Me.LabelTreeTitle.TabIndex = 2
        Me.LabelTreeTitle.Text = StringTable.GetString(-943667858)
        Me.LabelTreeTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelChecks
        '
        Me.PanelChecks.Controls.Add(Me.ListChecks)
        Me.PanelChecks.Controls.Add(Me.LabelChecksTitle)
        Me.PanelChecks.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelChecks.Location = New System.Drawing.Point(0, 106)
        Me.PanelChecks.Name = StringTable.GetString(-943667842)
        Me.PanelChecks.Size = New System.Drawing.Size(585, 100)
        Me.PanelChecks.TabIndex = 1
        '
        'ListChecks
        '
        Me.ListChecks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListChecks.FormattingEnabled = True
        Me.ListChecks.Location = New System.Drawing.Point(169, 0)
        Me.ListChecks.Name = StringTable.GetString(-943667836)
        Me.ListChecks.Size = New System.Drawing.Size(416, 100)
        Me.ListChecks.TabIndex = 0
        '
        'LabelChecksTitle
        '
        Me.LabelChecksTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelChecksTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelChecksTitle.Name = StringTable.GetString(-943713664)
        Me.LabelChecksTitle.Padding = New System.Windows.Forms.Padding(0, 2, 3, 0)
        Me.LabelChecksTitle.Size = New System.Drawing.Size(169, 100)
        Me.LabelChecksTitle.TabIndex = 3
        Me.LabelChecksTitle.Text = StringTable.GetString(-943667795)
        Me.LabelChecksTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelHidden
        '
        Me.LabelHidden.Location = New System.Drawing.Point(3, 15)
        Me.LabelHidden.Name = StringTable.GetString(-943669574)
        Me.LabelHidden.Size = New System.Drawing.Size(160, 15)
        Me.LabelHidden.TabIndex = 0
        Me.LabelHidden.Text = StringTable.GetString(-943692250)
        Me.LabelHidden.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LabelHidden.Visible = False
        '
        'LabelSubtitle
        '
        Me.LabelSubtitle.Location = New System.Drawing.Point(3, 15)
        Me.LabelSubtitle.Name = StringTable.GetString(-943676299)
        Me.LabelSubtitle.Size = New System.Drawing.Size(160, 15)
        Me.LabelSubtitle.TabIndex = 2
        Me.LabelSubtitle.Text = StringTable.GetString(-943706398)
        Me.LabelSubtitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelHeader
        '
        Me.PanelHeader.AutoSize = True
        Me.PanelHeader.Controls.Add(Me.TextName)
        Me.PanelHeader.Controls.Add(Me.LabelNameCaption)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = StringTable.GetString(-943710906)
        Me.PanelHeader.Size = New System.Drawing.Size(585, 35)
        Me.PanelHeader.TabIndex = 0
        '
        'TextName
        '
        Me.TextName.Location = New System.Drawing.Point(169, 12)
        Me.TextName.Name = StringTable.GetString(-943667780)
        Me.TextName.Size = New System.Drawing.Size(339, 20)
        Me.TextName.TabIndex = 0
        Me.TextName.Tag = StringTable.GetString(-943667770)
        '
        'LabelNameCaption
        '
        Me.LabelNameCaption.Location = New System.Drawing.Point(3, 15)
        Me.LabelNameCaption.Name = StringTable.GetString(-943667754)
        Me.LabelNameCaption.Size = New System.Drawing.Size(160, 15)
        Me.LabelNameCaption.TabIndex = 0
        Me.LabelNameCaption.Text = StringTable.GetString(-943667858)
        Me.LabelNameCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 13)
        Me.ToolStrip.Name = StringTable.GetString(-943681590)
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(702, 25)
        Me.ToolStrip.TabIndex = 22
        '
        'PanelDocumentation
        '
        Me.PanelDocumentation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDocumentation.Controls.Add(Me.DocumentationControl)
        Me.PanelDocumentation.Location = New System.Drawing.Point(42, 166)
        Me.PanelDocumentation.Name = StringTable.GetString(-943684102)
        Me.PanelDocumentation.Size = New System.Drawing.Size(234, 40)
        Me.PanelDocumentation.TabIndex = 24
        '
        'DocumentationControl
        '
        Me.DocumentationControl.BotonAgregar = False
        Me.DocumentationControl.BotonEliminar = False
        Me.DocumentationControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentationControl.LineaSeleccionada = 0
        Me.DocumentationControl.Location = New System.Drawing.Point(0, 0)
        Me.DocumentationControl.Name = StringTable.GetString(-943682706)
        Me.DocumentationControl.Size = New System.Drawing.Size(232, 38)
        Me.DocumentationControl.TabIndex = 0
        '
        'PanelCapture
        '
        Me.PanelCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCapture.Controls.Add(Me.CaptureControl)
        Me.PanelCapture.Location = New System.Drawing.Point(234, 141)
        Me.PanelCapture.Name = StringTable.GetString(-943684803)
        Me.PanelCapture.Size = New System.Drawing.Size(234, 152)
        Me.PanelCapture.TabIndex = 25
        '
        'CaptureControl
        '
        Me.CaptureControl.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureControl.Bloqueado = False
        Me.CaptureControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureControl.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureControl.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureControl.ColumnaSeleccionada = 0
        Me.CaptureControl.Dibujar = False
        Me.CaptureControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CaptureControl.LineaSeleccionada = 0
        Me.CaptureControl.Location = New System.Drawing.Point(0, 0)
        Me.CaptureControl.Margin = New System.Windows.Forms.Padding(0)
        Me.CaptureControl.Name = StringTable.GetString(-943667718)
        Me.CaptureControl.NombreColumnaSeleccionada = String.Empty
        Me.CaptureControl.Size = New System.Drawing.Size(232, 150)
        Me.CaptureControl.TabIndex = 3
        '
        'frm_alCategoriaModelo
        '
        Me.ClientSize = New System.Drawing.Size(702, 322)
        Me.Controls.Add(Me.PanelDocumentation)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.PanelContainer)
        Me.Controls.Add(Me.PanelCapture)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = StringTable.GetString(-943668209)
        Me.Controls.SetChildIndex(Me.PanelCapture, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelContainer, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip, 0)
        Me.Controls.SetChildIndex(Me.PanelDocumentation, 0)
        Me.PanelContainer.ResumeLayout(False)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        Me.PanelTree.ResumeLayout(False)
        Me.PanelChecks.ResumeLayout(False)
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        Me.PanelDocumentation.ResumeLayout(False)
        Me.PanelCapture.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelContainer As System.Windows.Forms.Panel
    Friend WithEvents PanelScroll As System.Windows.Forms.Panel
    Friend WithEvents PanelTree As System.Windows.Forms.Panel
    Friend WithEvents LabelTreeTitle As System.Windows.Forms.Label
    Friend WithEvents TextName As System.Windows.Forms.TextBox
    Friend WithEvents LabelNameCaption As System.Windows.Forms.Label
    Friend WithEvents LabelHidden As System.Windows.Forms.Label
    Friend WithEvents LabelSubtitle As System.Windows.Forms.Label
    Friend WithEvents TreeCategories As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend WithEvents PanelDocumentation As System.Windows.Forms.Panel
    Friend WithEvents DocumentationControl As DrataLor.ocxDocumentacion
    Friend WithEvents PanelCapture As System.Windows.Forms.Panel
    Friend WithEvents CaptureControl As objCaptura.Captura
    Friend WithEvents PanelChecks As System.Windows.Forms.Panel
    Friend WithEvents ListChecks As System.Windows.Forms.CheckedListBox
    Friend WithEvents LabelChecksTitle As System.Windows.Forms.Label
End Class
