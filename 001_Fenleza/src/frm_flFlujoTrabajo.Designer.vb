<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_flFlujoTrabajo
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
      Me.components = New System.ComponentModel.Container
      Me.PanelContent = New System.Windows.Forms.Panel
      Me.PanelDetail = New System.Windows.Forms.Panel
      Me.PanelFlowArea = New System.Windows.Forms.Panel
      Me.PanelNotice = New System.Windows.Forms.Panel
      Me.LabelNoticeTitle = New System.Windows.Forms.Label
      Me.LabelNoticeBody = New System.Windows.Forms.Label
      Me.PanelSplitter = New System.Windows.Forms.Panel
      Me.PanelSidebar = New System.Windows.Forms.Panel
      Me.PanelNotes = New System.Windows.Forms.Panel
      Me.LabelNoteTitle = New System.Windows.Forms.Label
      Me.LabelDescription = New System.Windows.Forms.Label
      Me.PanelAssignees = New System.Windows.Forms.Panel
      Me.LabelShipments = New System.Windows.Forms.Label
      Me.LabelShipmentsValue = New System.Windows.Forms.Label
      Me.PanelTechnician = New System.Windows.Forms.Panel
      Me.LabelTechnicianTitle = New System.Windows.Forms.Label
      Me.LabelTechnicianValue = New System.Windows.Forms.Label
      Me.PanelSeller = New System.Windows.Forms.Panel
      Me.LabelSellerValue = New System.Windows.Forms.Label
      Me.LabelSellerTitle = New System.Windows.Forms.Label
      Me.PanelDates = New System.Windows.Forms.Panel
      Me.LabelElapsed = New System.Windows.Forms.Label
      Me.LabelUserName = New System.Windows.Forms.Label
      Me.LabelNextStep = New System.Windows.Forms.Label
      Me.LabelTimeNext = New System.Windows.Forms.Label
      Me.LabelAlert = New System.Windows.Forms.Label
      Me.LabelPrimaryUser = New System.Windows.Forms.Label
      Me.LabelOwner = New System.Windows.Forms.Label
      Me.LabelPending = New System.Windows.Forms.Label
      Me.ButtonPrimary = New System.Windows.Forms.Button
      Me.PanelStrip = New System.Windows.Forms.Panel
      Me.PanelCardsHost = New System.Windows.Forms.Panel
      Me.PanelTitleBar = New System.Windows.Forms.Panel
      Me.PanelDivider = New System.Windows.Forms.Panel
      Me.AnimationTimer = New System.Windows.Forms.Timer(Me.components)
      Me.MainToolbar = New System.Windows.Forms.ToolStrip
      Me.PanelContent.SuspendLayout()
      Me.PanelDetail.SuspendLayout()
      Me.PanelFlowArea.SuspendLayout()
      Me.PanelNotice.SuspendLayout()
      Me.PanelSidebar.SuspendLayout()
      Me.PanelNotes.SuspendLayout()
      Me.PanelAssignees.SuspendLayout()
      Me.PanelTechnician.SuspendLayout()
      Me.PanelSeller.SuspendLayout()
      Me.PanelDates.SuspendLayout()
      Me.PanelStrip.SuspendLayout()
      Me.PanelCardsHost.SuspendLayout()
      Me.SuspendLayout()
      '
      'PanelContent
      '
      Me.PanelContent.BackColor = System.Drawing.Color.Gray
      Me.PanelContent.Controls.Add(Me.PanelDetail)
      Me.PanelContent.Controls.Add(Me.PanelStrip)
      Me.PanelContent.Controls.Add(Me.PanelDivider)
      Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
      Me.PanelContent.Location = New System.Drawing.Point(0, 38)
      Me.PanelContent.Name = StringDecoder.GetString(-943684543)
      Me.PanelContent.Size = New System.Drawing.Size(798, 427)
      Me.PanelContent.TabIndex = 7
      '
      'PanelDetail
      '
      Me.PanelDetail.BackColor = System.Drawing.Color.Transparent
      Me.PanelDetail.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
      Me.PanelDetail.Controls.Add(Me.PanelFlowArea)
      Me.PanelDetail.Controls.Add(Me.PanelSplitter)
      Me.PanelDetail.Controls.Add(Me.PanelSidebar)
      Me.PanelDetail.Dock = System.Windows.Forms.DockStyle.Fill
      Me.PanelDetail.Location = New System.Drawing.Point(0, 128)
      Me.PanelDetail.Name = "PanelDetail"
      Me.PanelDetail.Size = New System.Drawing.Size(798, 299)
      Me.PanelDetail.TabIndex = 1
      Me.PanelDetail.Visible = False
      '
      'PanelFlowArea
      '
      Me.PanelFlowArea.AutoScroll = True
      Me.PanelFlowArea.BackColor = System.Drawing.Color.White
      Me.PanelFlowArea.Controls.Add(Me.PanelNotice)
      Me.PanelFlowArea.Dock = System.Windows.Forms.DockStyle.Fill
      Me.PanelFlowArea.Location = New System.Drawing.Point(222, 0)
      Me.PanelFlowArea.Name = "PanelFlowArea"
      Me.PanelFlowArea.Padding = New System.Windows.Forms.Padding(10)
      Me.PanelFlowArea.Size = New System.Drawing.Size(576, 299)
      Me.PanelFlowArea.TabIndex = 2
      '
      'PanelNotice
      '
      Me.PanelNotice.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
      Me.PanelNotice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.PanelNotice.Controls.Add(Me.LabelNoticeTitle)
      Me.PanelNotice.Controls.Add(Me.LabelNoticeBody)
      Me.PanelNotice.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelNotice.Location = New System.Drawing.Point(10, 10)
      Me.PanelNotice.Name = "PanelNotice"
      Me.PanelNotice.Size = New System.Drawing.Size(556, 76)
      Me.PanelNotice.TabIndex = 0
      '
      'LabelNoticeTitle
      '
      Me.LabelNoticeTitle.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelNoticeTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelNoticeTitle.Location = New System.Drawing.Point(0, 26)
      Me.LabelNoticeTitle.Name = "LabelNoticeTitle"
      Me.LabelNoticeTitle.Size = New System.Drawing.Size(554, 38)
      Me.LabelNoticeTitle.TabIndex = 1
      Me.LabelNoticeTitle.Text = "Activa:"
      '
      'LabelNoticeBody
      '
      Me.LabelNoticeBody.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelNoticeBody.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelNoticeBody.Location = New System.Drawing.Point(0, 0)
      Me.LabelNoticeBody.Name = "LabelNoticeBody"
      Me.LabelNoticeBody.Size = New System.Drawing.Size(554, 26)
      Me.LabelNoticeBody.TabIndex = 0
      Me.LabelNoticeBody.Text = "Creado por:"
      '
      'PanelSplitter
      '
      Me.PanelSplitter.Dock = System.Windows.Forms.DockStyle.Left
      Me.PanelSplitter.Location = New System.Drawing.Point(212, 0)
      Me.PanelSplitter.Name = "PanelSplitter"
      Me.PanelSplitter.Size = New System.Drawing.Size(10, 299)
      Me.PanelSplitter.TabIndex = 1
      '
      'PanelSidebar
      '
      Me.PanelSidebar.AutoScroll = True
      Me.PanelSidebar.BackColor = System.Drawing.Color.Gray
      Me.PanelSidebar.Controls.Add(Me.PanelNotes)
      Me.PanelSidebar.Controls.Add(Me.PanelAssignees)
      Me.PanelSidebar.Controls.Add(Me.PanelTechnician)
      Me.PanelSidebar.Controls.Add(Me.PanelSeller)
      Me.PanelSidebar.Controls.Add(Me.PanelDates)
      Me.PanelSidebar.Controls.Add(Me.ButtonPrimary)
      Me.PanelSidebar.Dock = System.Windows.Forms.DockStyle.Left
      Me.PanelSidebar.ForeColor = System.Drawing.Color.White
      Me.PanelSidebar.Location = New System.Drawing.Point(0, 0)
      Me.PanelSidebar.Name = "PanelSidebar"
      Me.PanelSidebar.Size = New System.Drawing.Size(212, 299)
      Me.PanelSidebar.TabIndex = 0
      '
      'PanelNotes
      '
      Me.PanelNotes.AutoSize = True
      Me.PanelNotes.Controls.Add(Me.LabelNoteTitle)
      Me.PanelNotes.Controls.Add(Me.LabelDescription)
      Me.PanelNotes.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelNotes.Location = New System.Drawing.Point(0, 389)
      Me.PanelNotes.Name = "PanelNotes"
      Me.PanelNotes.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
      Me.PanelNotes.Size = New System.Drawing.Size(196, 39)
      Me.PanelNotes.TabIndex = 11
      '
      'LabelNoteTitle
      '
      Me.LabelNoteTitle.AutoSize = True
      Me.LabelNoteTitle.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelNoteTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelNoteTitle.Location = New System.Drawing.Point(0, 17)
      Me.LabelNoteTitle.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelNoteTitle.Name = "LabelNoteTitle"
      Me.LabelNoteTitle.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelNoteTitle.Size = New System.Drawing.Size(39, 17)
      Me.LabelNoteTitle.TabIndex = 6
      Me.LabelNoteTitle.Text = "Value"
      '
      'LabelDescription
      '
      Me.LabelDescription.AutoSize = True
      Me.LabelDescription.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelDescription.Location = New System.Drawing.Point(0, 0)
      Me.LabelDescription.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelDescription.Name = "LabelDescription"
      Me.LabelDescription.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelDescription.Size = New System.Drawing.Size(53, 17)
      Me.LabelDescription.TabIndex = 7
      Me.LabelDescription.Text = "Embarcar:"
      '
      'PanelAssignees
      '
      Me.PanelAssignees.AutoSize = True
      Me.PanelAssignees.Controls.Add(Me.LabelShipments)
      Me.PanelAssignees.Controls.Add(Me.LabelShipmentsValue)
      Me.PanelAssignees.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelAssignees.Location = New System.Drawing.Point(0, 350)
      Me.PanelAssignees.Name = "PanelAssignees"
      Me.PanelAssignees.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
      Me.PanelAssignees.Size = New System.Drawing.Size(196, 39)
      Me.PanelAssignees.TabIndex = 10
      '
      'LabelShipments
      '
      Me.LabelShipments.AutoSize = True
      Me.LabelShipments.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelShipments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelShipments.Location = New System.Drawing.Point(0, 17)
      Me.LabelShipments.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelShipments.Name = "LabelShipments"
      Me.LabelShipments.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelShipments.Size = New System.Drawing.Size(39, 17)
      Me.LabelShipments.TabIndex = 6
      Me.LabelShipments.Text = "Value"
      '
      'LabelShipmentsValue
      '
      Me.LabelShipmentsValue.AutoSize = True
      Me.LabelShipmentsValue.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelShipmentsValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelShipmentsValue.Location = New System.Drawing.Point(0, 0)
      Me.LabelShipmentsValue.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelShipmentsValue.Name = "LabelShipmentsValue"
      Me.LabelShipmentsValue.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelShipmentsValue.Size = New System.Drawing.Size(53, 17)
      Me.LabelShipmentsValue.TabIndex = 7
      Me.LabelShipmentsValue.Text = "Embarcar:"
      '
      'PanelTechnician
      '
      Me.PanelTechnician.AutoSize = True
      Me.PanelTechnician.Controls.Add(Me.LabelTechnicianTitle)
      Me.PanelTechnician.Controls.Add(Me.LabelTechnicianValue)
      Me.PanelTechnician.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelTechnician.Location = New System.Drawing.Point(0, 311)
      Me.PanelTechnician.Name = "PanelTechnician"
      Me.PanelTechnician.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
      Me.PanelTechnician.Size = New System.Drawing.Size(196, 39)
      Me.PanelTechnician.TabIndex = 9
      '
      'LabelTechnicianTitle
      '
      Me.LabelTechnicianTitle.AutoSize = True
      Me.LabelTechnicianTitle.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelTechnicianTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelTechnicianTitle.Location = New System.Drawing.Point(0, 17)
      Me.LabelTechnicianTitle.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelTechnicianTitle.Name = "LabelTechnicianTitle"
      Me.LabelTechnicianTitle.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelTechnicianTitle.Size = New System.Drawing.Size(39, 17)
      Me.LabelTechnicianTitle.TabIndex = 6
      Me.LabelTechnicianTitle.Text = "Value"
      '
      'LabelTechnicianValue
      '
      Me.LabelTechnicianValue.AutoSize = True
      Me.LabelTechnicianValue.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelTechnicianValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelTechnicianValue.Location = New System.Drawing.Point(0, 0)
      Me.LabelTechnicianValue.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelTechnicianValue.Name = "LabelTechnicianValue"
      Me.LabelTechnicianValue.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelTechnicianValue.Size = New System.Drawing.Size(53, 17)
      Me.LabelTechnicianValue.TabIndex = 7
      Me.LabelTechnicianValue.Text = "Embarcar:"
      '
      'PanelSeller
      '
      Me.PanelSeller.AutoSize = True
      Me.PanelSeller.Controls.Add(Me.LabelSellerValue)
      Me.PanelSeller.Controls.Add(Me.LabelSellerTitle)
      Me.PanelSeller.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelSeller.Location = New System.Drawing.Point(0, 272)
      Me.PanelSeller.Name = "PanelSeller"
      Me.PanelSeller.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
      Me.PanelSeller.Size = New System.Drawing.Size(196, 39)
      Me.PanelSeller.TabIndex = 8
      '
      'LabelSellerValue
      '
      Me.LabelSellerValue.AutoSize = True
      Me.LabelSellerValue.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelSellerValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelSellerValue.Location = New System.Drawing.Point(0, 17)
      Me.LabelSellerValue.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelSellerValue.Name = "LabelSellerValue"
      Me.LabelSellerValue.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelSellerValue.Size = New System.Drawing.Size(39, 17)
      Me.LabelSellerValue.TabIndex = 6
      Me.LabelSellerValue.Text = "Value"
      '
      'LabelSellerTitle
      '
      Me.LabelSellerTitle.AutoSize = True
      Me.LabelSellerTitle.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelSellerTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelSellerTitle.Location = New System.Drawing.Point(0, 0)
      Me.LabelSellerTitle.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelSellerTitle.Name = "LabelSellerTitle"
      Me.LabelSellerTitle.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelSellerTitle.Size = New System.Drawing.Size(53, 17)
      Me.LabelSellerTitle.TabIndex = 7
      Me.LabelSellerTitle.Text = "Embarcar:"
      '
      'PanelDates
      '
      Me.PanelDates.AutoSize = True
      Me.PanelDates.Controls.Add(Me.LabelElapsed)
      Me.PanelDates.Controls.Add(Me.LabelUserName)
      Me.PanelDates.Controls.Add(Me.LabelNextStep)
      Me.PanelDates.Controls.Add(Me.LabelTimeNext)
      Me.PanelDates.Controls.Add(Me.LabelAlert)
      Me.PanelDates.Controls.Add(Me.LabelPrimaryUser)
      Me.PanelDates.Controls.Add(Me.LabelOwner)
      Me.PanelDates.Controls.Add(Me.LabelPending)
      Me.PanelDates.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelDates.Location = New System.Drawing.Point(0, 129)
      Me.PanelDates.Name = "PanelDates"
      Me.PanelDates.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
      Me.PanelDates.Size = New System.Drawing.Size(196, 143)
      Me.PanelDates.TabIndex = 6
      '
      'LabelElapsed
      '
      Me.LabelElapsed.AutoSize = True
      Me.LabelElapsed.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelElapsed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelElapsed.Location = New System.Drawing.Point(0, 119)
      Me.LabelElapsed.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelElapsed.Name = "LabelElapsed"
      Me.LabelElapsed.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelElapsed.Size = New System.Drawing.Size(34, 17)
      Me.LabelElapsed.TabIndex = 6
      Me.LabelElapsed.Text = ""
      '
      'LabelUserName
      '
      Me.LabelUserName.AutoSize = True
      Me.LabelUserName.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelUserName.Location = New System.Drawing.Point(0, 102)
      Me.LabelUserName.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelUserName.Name = "LabelUserName"
      Me.LabelUserName.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelUserName.Size = New System.Drawing.Size(101, 17)
      Me.LabelUserName.TabIndex = 7
      Me.LabelUserName.Text = "Value"
      '
      'LabelNextStep
      '
      Me.LabelNextStep.AutoSize = True
      Me.LabelNextStep.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelNextStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelNextStep.Location = New System.Drawing.Point(0, 85)
      Me.LabelNextStep.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelNextStep.Name = "LabelNextStep"
      Me.LabelNextStep.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelNextStep.Size = New System.Drawing.Size(30, 17)
      Me.LabelNextStep.TabIndex = 8
      Me.LabelNextStep.Text = "Nota:"
      '
      'LabelTimeNext
      '
      Me.LabelTimeNext.AutoSize = True
      Me.LabelTimeNext.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelTimeNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelTimeNext.Location = New System.Drawing.Point(0, 68)
      Me.LabelTimeNext.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelTimeNext.Name = "LabelTimeNext"
      Me.LabelTimeNext.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelTimeNext.Size = New System.Drawing.Size(37, 17)
      Me.LabelTimeNext.TabIndex = 7
      Me.LabelTimeNext.Text = "Notas:"
      '
      'LabelAlert
      '
      Me.LabelAlert.AutoSize = True
      Me.LabelAlert.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelAlert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelAlert.Location = New System.Drawing.Point(0, 51)
      Me.LabelAlert.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelAlert.Name = "LabelAlert"
      Me.LabelAlert.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelAlert.Size = New System.Drawing.Size(84, 17)
      Me.LabelAlert.TabIndex = 10
      Me.LabelAlert.Text = "Recibido por:"
      '
      'LabelPrimaryUser
      '
      Me.LabelPrimaryUser.AutoSize = True
      Me.LabelPrimaryUser.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelPrimaryUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelPrimaryUser.Location = New System.Drawing.Point(0, 34)
      Me.LabelPrimaryUser.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelPrimaryUser.Name = "LabelPrimaryUser"
      Me.LabelPrimaryUser.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelPrimaryUser.Size = New System.Drawing.Size(43, 17)
      Me.LabelPrimaryUser.TabIndex = 6
      Me.LabelPrimaryUser.Text = "Observaciones:"
      '
      'LabelOwner
      '
      Me.LabelOwner.AutoSize = True
      Me.LabelOwner.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelOwner.Location = New System.Drawing.Point(0, 17)
      Me.LabelOwner.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelOwner.Name = "LabelOwner"
      Me.LabelOwner.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelOwner.Size = New System.Drawing.Size(74, 17)
      Me.LabelOwner.TabIndex = 9
      Me.LabelOwner.Text = "Concluido por:"
      '
      'LabelPending
      '
      Me.LabelPending.AutoSize = True
      Me.LabelPending.Dock = System.Windows.Forms.DockStyle.Top
      Me.LabelPending.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LabelPending.Location = New System.Drawing.Point(0, 0)
      Me.LabelPending.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
      Me.LabelPending.Name = "LabelPending"
      Me.LabelPending.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
      Me.LabelPending.Size = New System.Drawing.Size(99, 17)
      Me.LabelPending.TabIndex = 5
      Me.LabelPending.Text = "Observaciones:"
      '
      'ButtonPrimary
      '
      Me.ButtonPrimary.Cursor = System.Windows.Forms.Cursors.Hand
      Me.ButtonPrimary.Dock = System.Windows.Forms.DockStyle.Top
      Me.ButtonPrimary.FlatAppearance.BorderSize = 0
      Me.ButtonPrimary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.ButtonPrimary.Location = New System.Drawing.Point(0, 0)
      Me.ButtonPrimary.Name = "ButtonPrimary"
      Me.ButtonPrimary.Size = New System.Drawing.Size(196, 129)
      Me.ButtonPrimary.TabIndex = 0
      Me.ButtonPrimary.UseVisualStyleBackColor = True
      '
      'PanelStrip
      '
      Me.PanelStrip.Controls.Add(Me.PanelCardsHost)
      Me.PanelStrip.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelStrip.Location = New System.Drawing.Point(0, 17)
      Me.PanelStrip.Name = "PanelStrip"
      Me.PanelStrip.Size = New System.Drawing.Size(798, 111)
      Me.PanelStrip.TabIndex = 2
      '
      'PanelCardsHost
      '
      Me.PanelCardsHost.BackColor = System.Drawing.Color.Transparent
      Me.PanelCardsHost.Controls.Add(Me.PanelTitleBar)
      Me.PanelCardsHost.Location = New System.Drawing.Point(0, 0)
      Me.PanelCardsHost.Name = "PanelCardsHost"
      Me.PanelCardsHost.Size = New System.Drawing.Size(179, 110)
      Me.PanelCardsHost.TabIndex = 1
      '
      'PanelTitleBar
      '
      Me.PanelTitleBar.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelTitleBar.Location = New System.Drawing.Point(0, 0)
      Me.PanelTitleBar.MinimumSize = New System.Drawing.Size(0, 30)
      Me.PanelTitleBar.Name = "PanelTitleBar"
      Me.PanelTitleBar.Padding = New System.Windows.Forms.Padding(5)
      Me.PanelTitleBar.Size = New System.Drawing.Size(179, 104)
      Me.PanelTitleBar.TabIndex = 2
      '
      'PanelDivider
      '
      Me.PanelDivider.BackColor = System.Drawing.Color.Gray
      Me.PanelDivider.Dock = System.Windows.Forms.DockStyle.Top
      Me.PanelDivider.Location = New System.Drawing.Point(0, 0)
      Me.PanelDivider.Name = "PanelDivider"
      Me.PanelDivider.Size = New System.Drawing.Size(798, 17)
      Me.PanelDivider.TabIndex = 3
      '
      'AnimationTimer
      '
      Me.AnimationTimer.Interval = 150
      '
      'MainToolbar
      '
      Me.MainToolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
      Me.MainToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
      Me.MainToolbar.Location = New System.Drawing.Point(0, 13)
      Me.MainToolbar.Name = "MainToolbar"
      Me.MainToolbar.ShowItemToolTips = False
      Me.MainToolbar.Size = New System.Drawing.Size(798, 25)
      Me.MainToolbar.TabIndex = 140
      '
      'frm_flFlujoTrabajo
      '
      Me.ClientSize = New System.Drawing.Size(798, 465)
      Me.Controls.Add(Me.PanelContent)
      Me.Controls.Add(Me.MainToolbar)
      Me.DoubleBuffered = True
      Me.Name = "frm_flFlujoTrabajo"
      Me.Controls.SetChildIndex(Me.MainToolbar, 0)
      Me.Controls.SetChildIndex(Me.accBoton, 0)
      Me.Controls.SetChildIndex(Me.PanelContent, 0)
      Me.PanelContent.ResumeLayout(False)
      Me.PanelDetail.ResumeLayout(False)
      Me.PanelFlowArea.ResumeLayout(False)
      Me.PanelNotice.ResumeLayout(False)
      Me.PanelSidebar.ResumeLayout(False)
      Me.PanelSidebar.PerformLayout()
      Me.PanelNotes.ResumeLayout(False)
      Me.PanelNotes.PerformLayout()
      Me.PanelAssignees.ResumeLayout(False)
      Me.PanelAssignees.PerformLayout()
      Me.PanelTechnician.ResumeLayout(False)
      Me.PanelTechnician.PerformLayout()
      Me.PanelSeller.ResumeLayout(False)
      Me.PanelSeller.PerformLayout()
      Me.PanelDates.ResumeLayout(False)
      Me.PanelDates.PerformLayout()
      Me.PanelStrip.ResumeLayout(False)
      Me.PanelCardsHost.ResumeLayout(False)
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub
  Friend WithEvents PanelContent As System.Windows.Forms.Panel
  Friend WithEvents PanelDetail As System.Windows.Forms.Panel
  Friend WithEvents PanelStrip As System.Windows.Forms.Panel
  Friend WithEvents PanelCardsHost As System.Windows.Forms.Panel
  Friend WithEvents AnimationTimer As System.Windows.Forms.Timer
  Friend WithEvents PanelFlowArea As System.Windows.Forms.Panel
  Friend WithEvents PanelSplitter As System.Windows.Forms.Panel
  Friend WithEvents PanelSidebar As System.Windows.Forms.Panel
  Friend WithEvents LabelElapsed As System.Windows.Forms.Label
  Friend WithEvents LabelUserName As System.Windows.Forms.Label
  Friend WithEvents PanelDates As System.Windows.Forms.Panel
  Friend WithEvents LabelNextStep As System.Windows.Forms.Label
  Friend WithEvents LabelTimeNext As System.Windows.Forms.Label
  Friend WithEvents LabelPrimaryUser As System.Windows.Forms.Label
  Friend WithEvents LabelPending As System.Windows.Forms.Label
  Friend WithEvents LabelOwner As System.Windows.Forms.Label
  Friend WithEvents PanelNotes As System.Windows.Forms.Panel
  Friend WithEvents LabelNoteTitle As System.Windows.Forms.Label
  Friend WithEvents LabelDescription As System.Windows.Forms.Label
  Friend WithEvents PanelAssignees As System.Windows.Forms.Panel
  Friend WithEvents LabelShipments As System.Windows.Forms.Label
  Friend WithEvents LabelShipmentsValue As System.Windows.Forms.Label
  Friend WithEvents PanelTechnician As System.Windows.Forms.Panel
  Friend WithEvents LabelTechnicianTitle As System.Windows.Forms.Label
  Friend WithEvents LabelTechnicianValue As System.Windows.Forms.Label
  Friend WithEvents PanelSeller As System.Windows.Forms.Panel
  Friend WithEvents LabelSellerValue As System.Windows.Forms.Label
  Friend WithEvents LabelSellerTitle As System.Windows.Forms.Label
  Friend WithEvents ButtonPrimary As System.Windows.Forms.Button
  Friend WithEvents LabelAlert As System.Windows.Forms.Label
  Friend WithEvents PanelTitleBar As System.Windows.Forms.Panel
  Friend WithEvents MainToolbar As System.Windows.Forms.ToolStrip
  Friend WithEvents PanelDivider As System.Windows.Forms.Panel
  Friend WithEvents PanelNotice As System.Windows.Forms.Panel
  Friend WithEvents LabelNoticeTitle As System.Windows.Forms.Label
  Friend WithEvents LabelNoticeBody As System.Windows.Forms.Label
End Class
