<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_vnEntrega
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.BodyPanel = New System.Windows.Forms.Panel
        Me.SidebarPanel = New System.Windows.Forms.Panel
        Me.NotesTextBox = New System.Windows.Forms.TextBox
        Me.SidebarLabel = New System.Windows.Forms.Label
        Me.ToolbarPanel = New System.Windows.Forms.Panel
        Me.ContactPanel = New System.Windows.Forms.Panel
        Me.ContactoButton = New System.Windows.Forms.Button
        Me.ContactoLabel = New System.Windows.Forms.Label
        Me.DataPanel = New System.Windows.Forms.Panel
        Me.DataTextBox = New System.Windows.Forms.TextBox
        Me.DataLabel = New System.Windows.Forms.Label
        Me.SearchPanel = New System.Windows.Forms.Panel
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.ClienteControl = New DrataLor.ocxCodigoCliente
        Me.ClienteLabel = New System.Windows.Forms.Label
        Me.PaddedPanel = New System.Windows.Forms.Panel
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.ButtonsPanel = New System.Windows.Forms.Panel
        Me.PersonalControl = New DrataLor.ocxPersonal
        Me.PersonalLabel = New System.Windows.Forms.Label
        Me.FiltersPanel = New System.Windows.Forms.Panel
        Me.FechaButton = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.ConceptoControl = New DrataLor.ocxConceptoDocumento
        Me.ConceptoLabel = New System.Windows.Forms.Label
        Me.FechaControl = New DateDisplay
        Me.FolioControl = New DrataLor.ocxFolioDocumento
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip
        Me.MainPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.BodyPanel.SuspendLayout()
        Me.SidebarPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.ContactPanel.SuspendLayout()
        Me.DataPanel.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ButtonsPanel.SuspendLayout()
        Me.FiltersPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.SystemColors.Window
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.HeaderPanel)
        Me.MainPanel.Location = New System.Drawing.Point(150, 36)
        Me.MainPanel.Name = StringTable.GetString(-943684543)
        Me.MainPanel.Size = New System.Drawing.Size(672, 395)
        Me.MainPanel.TabIndex = 15
        Me.MainPanel.Visible = False
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.BodyPanel)
        Me.HeaderPanel.Controls.Add(Me.ToolbarPanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = StringTable.GetString(-943667909)
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderPanel.Size = New System.Drawing.Size(670, 393)
        Me.HeaderPanel.TabIndex = 16
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.SidebarPanel)
        Me.BodyPanel.Controls.Add(Me.SidebarLabel)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(10, 208)
        Me.BodyPanel.Name = StringTable.GetString(-943508963)
        Me.BodyPanel.Size = New System.Drawing.Size(650, 175)
        Me.BodyPanel.TabIndex = 1
        '
        'SidebarPanel
        '
        Me.SidebarPanel.Controls.Add(Me.NotesTextBox)
        Me.SidebarPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidebarPanel.Location = New System.Drawing.Point(163, 0)
        Me.SidebarPanel.Name = StringTable.GetString(-943653222)
        Me.SidebarPanel.Padding = New System.Windows.Forms.Padding(6, 0, 5, 5)
        Me.SidebarPanel.Size = New System.Drawing.Size(487, 175)
        Me.SidebarPanel.TabIndex = 0
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.NotesTextBox.Location = New System.Drawing.Point(6, 0)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = StringTable.GetString(-943671023)
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(383, 170)
        Me.NotesTextBox.TabIndex = 0
        Me.NotesTextBox.Tag = ""
        '
        'SidebarLabel
        '
        Me.SidebarLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidebarLabel.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SidebarLabel.Location = New System.Drawing.Point(0, 0)
        Me.SidebarLabel.Name = StringTable.GetString(-943669505)
        Me.SidebarLabel.Size = New System.Drawing.Size(163, 175)
        Me.SidebarLabel.TabIndex = 23
        Me.SidebarLabel.Text = StringTable.GetString(-943693282)
        Me.SidebarLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.AutoSize = True
        Me.ToolbarPanel.Controls.Add(Me.ContactPanel)
        Me.ToolbarPanel.Controls.Add(Me.DataPanel)
        Me.ToolbarPanel.Controls.Add(Me.SearchPanel)
        Me.ToolbarPanel.Controls.Add(Me.PaddedPanel)
        Me.ToolbarPanel.Controls.Add(Me.ContentPanel)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Location = New System.Drawing.Point(10, 10)
        Me.ToolbarPanel.Name = StringTable.GetString(-943639107)
        Me.ToolbarPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.ToolbarPanel.Size = New System.Drawing.Size(650, 198)
        Me.ToolbarPanel.TabIndex = 0
        '
        'ContactPanel
        '
        Me.ContactPanel.AutoSize = True
        Me.ContactPanel.Controls.Add(Me.ContactoButton)
        Me.ContactPanel.Controls.Add(Me.ContactoLabel)
        Me.ContactPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContactPanel.Location = New System.Drawing.Point(0, 160)
        Me.ContactPanel.Name = StringTable.GetString(-943623779)
        Me.ContactPanel.Size = New System.Drawing.Size(650, 28)
        Me.ContactPanel.TabIndex = 3
        '
        'ContactoButton
        '
        Me.ContactoButton.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.ContactoButton.Location = New System.Drawing.Point(166, 3)
        Me.ContactoButton.Name = StringTable.GetString(-943508953)
        Me.ContactoButton.Size = New System.Drawing.Size(318, 22)
        Me.ContactoButton.TabIndex = 0
        Me.ContactoButton.UseVisualStyleBackColor = False
        '
        'ContactoLabel
        '
        Me.ContactoLabel.Location = New System.Drawing.Point(34, 6)
        Me.ContactoLabel.Name = StringTable.GetString(-943508919)
        Me.ContactoLabel.Size = New System.Drawing.Size(125, 16)
        Me.ContactoLabel.TabIndex = 0
        Me.ContactoLabel.Text = StringTable.GetString(-943692235)
        Me.ContactoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataPanel
        '
        Me.DataPanel.AutoSize = True
        Me.DataPanel.Controls.Add(Me.DataTextBox)
        Me.DataPanel.Controls.Add(Me.DataLabel)
        Me.DataPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataPanel.Location = New System.Drawing.Point(0, 134)
        Me.DataPanel.Name = StringTable.GetString(-943675979)
        Me.DataPanel.Size = New System.Drawing.Size(650, 26)
        Me.DataPanel.TabIndex = 2
        '
        'DataTextBox
        '
        Me.DataTextBox.Location = New System.Drawing.Point(166, 3)
        Me.DataTextBox.Name = StringTable.GetString(-943508900)
        Me.DataTextBox.Size = New System.Drawing.Size(77, 20)
        Me.DataTextBox.TabIndex = 0
        Me.DataTextBox.Tag = StringTable.GetString(-943508894)
        Me.DataTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataLabel
        '
        Me.DataLabel.Location = New System.Drawing.Point(34, 6)
        Me.DataLabel.Name = StringTable.GetString(-943508878)
        Me.DataLabel.Size = New System.Drawing.Size(125, 16)
        Me.DataLabel.TabIndex = 0
        Me.DataLabel.Text = StringTable.GetString(-943508839)
        Me.DataLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SearchPanel
        '
        Me.SearchPanel.Controls.Add(Me.InfoLabel)
        Me.SearchPanel.Controls.Add(Me.ClienteControl)
        Me.SearchPanel.Controls.Add(Me.ClienteLabel)
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchPanel.Location = New System.Drawing.Point(0, 108)
        Me.SearchPanel.Name = StringTable.GetString(-943654605)
        Me.SearchPanel.Size = New System.Drawing.Size(650, 26)
        Me.SearchPanel.TabIndex = 1
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Location = New System.Drawing.Point(278, 7)
        Me.InfoLabel.Name = StringTable.GetString(-943508819)
        Me.InfoLabel.Size = New System.Drawing.Size(45, 13)
        Me.InfoLabel.TabIndex = 19
        Me.InfoLabel.Text = StringTable.GetString(-943713664)
        Me.InfoLabel.Visible = False
        '
        'ClienteControl
        '
        Me.ClienteControl.AutoScroll = True
        Me.ClienteControl.BackColor = System.Drawing.SystemColors.Window
        Me.ClienteControl.IndiceCliente = 0
        Me.ClienteControl.IndiceDireccion = 0
        Me.ClienteControl.Location = New System.Drawing.Point(166, 5)
        Me.ClienteControl.MostrarDireccion = False
        Me.ClienteControl.Name = StringTable.GetString(-943654588)
        Me.ClienteControl.Size = New System.Drawing.Size(296, 20)
        Me.ClienteControl.TabIndex = 0
        '
        'ClienteLabel
        '
        Me.ClienteLabel.Location = New System.Drawing.Point(-2, 7)
        Me.ClienteLabel.Name = StringTable.GetString(-943655754)
        Me.ClienteLabel.Size = New System.Drawing.Size(161, 13)
        Me.ClienteLabel.TabIndex = 18
        Me.ClienteLabel.Text = StringTable.GetString(-943654545)
        Me.ClienteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PaddedPanel
        '
        Me.PaddedPanel.AutoSize = True
        Me.PaddedPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PaddedPanel.Location = New System.Drawing.Point(0, 108)
        Me.PaddedPanel.Name = StringTable.GetString(-943684452)
        Me.PaddedPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.PaddedPanel.Size = New System.Drawing.Size(650, 0)
        Me.PaddedPanel.TabIndex = 26
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoSize = True
        Me.ContentPanel.Controls.Add(Me.ButtonsPanel)
        Me.ContentPanel.Controls.Add(Me.FiltersPanel)
        Me.ContentPanel.Controls.Add(Me.FooterPanel)
        Me.ContentPanel.Controls.Add(Me.FechaControl)
        Me.ContentPanel.Controls.Add(Me.FolioControl)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = StringTable.GetString(-943710906)
        Me.ContentPanel.Size = New System.Drawing.Size(650, 108)
        Me.ContentPanel.TabIndex = 0
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.PersonalControl)
        Me.ButtonsPanel.Controls.Add(Me.PersonalLabel)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonsPanel.Location = New System.Drawing.Point(0, 83)
        Me.ButtonsPanel.Name = StringTable.GetString(-943508802)
        Me.ButtonsPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ButtonsPanel.Size = New System.Drawing.Size(491, 25)
        Me.ButtonsPanel.TabIndex = 2
        '
        'PersonalControl
        '
        Me.PersonalControl.BackColor = System.Drawing.Color.Transparent
        Me.PersonalControl.IndicePersonal = 0
        Me.PersonalControl.Location = New System.Drawing.Point(166, 4)
        Me.PersonalControl.Name = StringTable.GetString(-943653152)
        Me.PersonalControl.Size = New System.Drawing.Size(93, 20)
        Me.PersonalControl.TabIndex = 0
        '
        'PersonalLabel
        '
        Me.PersonalLabel.Location = New System.Drawing.Point(0, 6)
        Me.PersonalLabel.Name = StringTable.GetString(-943654643)
        Me.PersonalLabel.Size = New System.Drawing.Size(160, 15)
        Me.PersonalLabel.TabIndex = 22
        Me.PersonalLabel.Text = StringTable.GetString(-943654640)
        Me.PersonalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FiltersPanel
        '
        Me.FiltersPanel.Controls.Add(Me.FechaButton)
        Me.FiltersPanel.Controls.Add(Me.StatusLabel)
        Me.FiltersPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FiltersPanel.Location = New System.Drawing.Point(0, 54)
        Me.FiltersPanel.Name = StringTable.GetString(-943508776)
        Me.FiltersPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.FiltersPanel.Size = New System.Drawing.Size(491, 29)
        Me.FiltersPanel.TabIndex = 1
        '
        'FechaButton
        '
        Me.FechaButton.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.FechaButton.Location = New System.Drawing.Point(166, 4)
        Me.FechaButton.Name = StringTable.GetString(-943604373)
        Me.FechaButton.Size = New System.Drawing.Size(220, 22)
        Me.FechaButton.TabIndex = 0
        Me.FechaButton.UseVisualStyleBackColor = False
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(0, 7)
        Me.StatusLabel.Name = StringTable.GetString(-943676299)
        Me.StatusLabel.Size = New System.Drawing.Size(160, 15)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = StringTable.GetString(-943604423)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.ConceptoControl)
        Me.FooterPanel.Controls.Add(Me.ConceptoLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 24)
        Me.FooterPanel.Name = StringTable.GetString(-943508766)
        Me.FooterPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.FooterPanel.Size = New System.Drawing.Size(491, 30)
        Me.FooterPanel.TabIndex = 0
        '
        'ConceptoControl
        '
        Me.ConceptoControl.BackColor = System.Drawing.Color.Transparent
        Me.ConceptoControl.IndiceConceptoDocumento = 0
        Me.ConceptoControl.Location = New System.Drawing.Point(166, 8)
        Me.ConceptoControl.Name = StringTable.GetString(-943654441)
        Me.ConceptoControl.Size = New System.Drawing.Size(77, 20)
        Me.ConceptoControl.TabIndex = 0
        '
        'ConceptoLabel
        '
        Me.ConceptoLabel.Location = New System.Drawing.Point(0, 10)
        Me.ConceptoLabel.Name = StringTable.GetString(-943506164)
        Me.ConceptoLabel.Size = New System.Drawing.Size(160, 15)
        Me.ConceptoLabel.TabIndex = 25
        Me.ConceptoLabel.Text = StringTable.GetString(-943702983)
        Me.ConceptoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FechaControl
        '
        Me.FechaControl.BackColor = System.Drawing.Color.Transparent
        Me.FechaControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.FechaControl.Fecha = New Date(CType(0, Long))
        Me.FechaControl.Location = New System.Drawing.Point(0, 0)
        Me.FechaControl.MinimumSize = New System.Drawing.Size(0, 24)
        Me.FechaControl.Name = StringTable.GetString(-943654407)
        Me.FechaControl.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.FechaControl.Size = New System.Drawing.Size(491, 24)
        Me.FechaControl.TabIndex = 21
        '
        'FolioControl
        '
        Me.FolioControl.AutoSize = True
        Me.FolioControl.BackColor = System.Drawing.SystemColors.Window
        Me.FolioControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.FolioControl.EstadoSurtido = Nothing
        Me.FolioControl.Folio = 0
        Me.FolioControl.IndiceFolio = 0
        Me.FolioControl.Location = New System.Drawing.Point(491, 0)
        Me.FolioControl.MinimumSize = New System.Drawing.Size(0, 82)
        Me.FolioControl.Name = StringTable.GetString(-943654902)
        Me.FolioControl.Serie = ""
        Me.FolioControl.Size = New System.Drawing.Size(159, 108)
        Me.FolioControl.TabIndex = 20
        Me.FolioControl.TabStop = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 13)
        Me.MainToolStrip.Name = StringTable.GetString(-943681590)
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(837, 25)
        Me.MainToolStrip.TabIndex = 22
        '
        'frm_vnEntrega
        '
        Me.ClientSize = New System.Drawing.Size(837, 479)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.MainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = StringTable.GetString(-943663479)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.Controls.SetChildIndex(Me.MainToolStrip, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.BodyPanel.ResumeLayout(False)
        Me.SidebarPanel.ResumeLayout(False)
        Me.SidebarPanel.PerformLayout()
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        Me.ContactPanel.ResumeLayout(False)
        Me.DataPanel.ResumeLayout(False)
        Me.DataPanel.PerformLayout()
        Me.SearchPanel.ResumeLayout(False)
        Me.SearchPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.FiltersPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PersonalControl As DrataLor.ocxPersonal
    Friend WithEvents PersonalLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ConceptoControl As DrataLor.ocxConceptoDocumento
    Friend WithEvents ConceptoLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents SidebarPanel As System.Windows.Forms.Panel
    Friend WithEvents SidebarLabel As System.Windows.Forms.Label
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents FiltersPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents PaddedPanel As System.Windows.Forms.Panel
    Friend WithEvents FolioControl As DrataLor.ocxFolioDocumento
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents ClienteControl As DrataLor.ocxCodigoCliente
    Friend WithEvents ClienteLabel As System.Windows.Forms.Label
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ContactPanel As System.Windows.Forms.Panel
    Friend WithEvents ContactoButton As System.Windows.Forms.Button
    Friend WithEvents ContactoLabel As System.Windows.Forms.Label
    Friend WithEvents FechaButton As System.Windows.Forms.Button
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents FechaControl As DateDisplay
    Friend WithEvents DataPanel As System.Windows.Forms.Panel
    Friend WithEvents DataLabel As System.Windows.Forms.Label
    Friend WithEvents DataTextBox As System.Windows.Forms.TextBox
#End Region
End Class
