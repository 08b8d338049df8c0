<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acActividad
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelDocumentacion = New System.Windows.Forms.Panel()
        Me.Documentacion = New DrataLor.ocxDocumentacion()
        Me.PanelHeader = New System.Windows.Forms.Panel()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.PanelObservations = New System.Windows.Forms.Panel()
        Me.Notes = New Fenleza.ActivityDetailControl()
        Me.ReloadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PanelDocuments = New System.Windows.Forms.Panel()
        Me.Documents = New Fenleza.DocumentsPanel()
        Me.PanelAgenda = New System.Windows.Forms.Panel()
        Me.Agenda = New Fenleza.AgendaPanel()
        Me.PanelReport = New System.Windows.Forms.Panel()
        Me.Report = New Fenleza.ActivityReviewControl()
        Me.CloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PanelItems = New System.Windows.Forms.Panel()
        Me.Items = New Fenleza.ItemsPanel()
        Me.PanelReview = New System.Windows.Forms.Panel()
        Me.Review = New Fenleza.WorkflowLineView()
        Me.PanelTasks = New System.Windows.Forms.Panel()
        Me.Tasks = New Fenleza.DetailPanel()
        Me.PanelSubtasks = New System.Windows.Forms.Panel()
        Me.Subtasks = New Fenleza.DetailPanel()
        Me.PanelExtra = New System.Windows.Forms.Panel()
        Me.PanelSpare = New System.Windows.Forms.Panel()
        Me.PanelSecondNotes = New System.Windows.Forms.Panel()
        Me.SecondNotes = New Fenleza.ActivityDetailControl()
        Me.PanelResults = New System.Windows.Forms.Panel()
        Me.Results = New Fenleza.WorkflowLineControl()
        Me.PanelDocumentacion.SuspendLayout()
        Me.PanelHeader.SuspendLayout()
        Me.PanelObservations.SuspendLayout()
        Me.PanelDocuments.SuspendLayout()
        Me.PanelAgenda.SuspendLayout()
        Me.PanelReport.SuspendLayout()
        Me.PanelItems.SuspendLayout()
        Me.PanelReview.SuspendLayout()
        Me.PanelTasks.SuspendLayout()
        Me.PanelSubtasks.SuspendLayout()
        Me.PanelSecondNotes.SuspendLayout()
        Me.PanelResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDocumentacion
        '
        Me.PanelDocumentacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDocumentacion.Controls.Add(Me.Documentacion)
        Me.PanelDocumentacion.Location = New System.Drawing.Point(684, 130)
        Me.PanelDocumentacion.Name = "pnlConBorde"
        Me.PanelDocumentacion.Size = New System.Drawing.Size(751, 74)
        Me.PanelDocumentacion.TabIndex = 14
        '
        'Documentacion
        '
        Me.Documentacion.BotonAgregar = False
        Me.Documentacion.BotonEliminar = False
        Me.Documentacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Documentacion.LineaSeleccionada = 0
        Me.Documentacion.Location = New System.Drawing.Point(0, 0)
        Me.Documentacion.Name = "OcxDocumentacion"
        Me.Documentacion.Size = New System.Drawing.Size(749, 72)
        Me.Documentacion.TabIndex = 0
        '
        'PanelHeader
        '
        Me.PanelHeader.AutoSize = True
        Me.PanelHeader.Controls.Add(Me.LabelTitle)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 13)
        Me.PanelHeader.Name = "Panel4"
        Me.PanelHeader.Size = New System.Drawing.Size(794, 28)
        Me.PanelHeader.TabIndex = 16
        '
        'LabelTitle
        '
        Me.LabelTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitle.Name = "lblTituloTipoObjeto"
        Me.LabelTitle.Padding = New System.Windows.Forms.Padding(5)
        Me.LabelTitle.Size = New System.Drawing.Size(794, 28)
        Me.LabelTitle.TabIndex = 17
        Me.LabelTitle.Text = "lblTituloTipoObjeto"
        Me.LabelTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelObservations
        '
        Me.PanelObservations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelObservations.Controls.Add(Me.Notes)
        Me.PanelObservations.Location = New System.Drawing.Point(684, 48)
        Me.PanelObservations.Name = "pnlObservaciones"
        Me.PanelObservations.Size = New System.Drawing.Size(660, 77)
        Me.PanelObservations.TabIndex = 17
        '
        'Notes
        '
        Me.Notes.BackColor = System.Drawing.SystemColors.Window
        Me.Notes.DiasCierre = 0
        Me.Notes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Notes.Location = New System.Drawing.Point(0, 0)
        Me.Notes.Name = "ocxObservaciones_Cerrar_Abrir"
        Me.Notes.Observaciones = String.Empty
        Me.Notes.Size = New System.Drawing.Size(658, 75)
        Me.Notes.TabIndex = 0
        Me.Notes.UsuarioProgramado = CType(0, Long)
        '
        'ReloadTimer
        '
        Me.ReloadTimer.Interval = 500
        '
        'PanelDocuments
        '
        Me.PanelDocuments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDocuments.Controls.Add(Me.Documents)
        Me.PanelDocuments.Location = New System.Drawing.Point(684, 201)
        Me.PanelDocuments.Name = "pnlRadioClientes"
        Me.PanelDocuments.Size = New System.Drawing.Size(475, 84)
        Me.PanelDocuments.TabIndex = 18
        '
        'Documents
        '
        Me.Documents.BackColor = System.Drawing.SystemColors.Window
        Me.Documents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Documents.Location = New System.Drawing.Point(0, 0)
        Me.Documents.Name = "ocxLista_Agenda"
        Me.Documents.Size = New System.Drawing.Size(473, 82)
        Me.Documents.TabIndex = 0
        '
        'PanelAgenda
        '
        Me.PanelAgenda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAgenda.Controls.Add(Me.Agenda)
        Me.PanelAgenda.Location = New System.Drawing.Point(684, 291)
        Me.PanelAgenda.Name = "pnlListadoReposiciones"
        Me.PanelAgenda.Size = New System.Drawing.Size(200, 78)
        Me.PanelAgenda.TabIndex = 19
        '
        'Agenda
        '
        Me.Agenda.BackColor = System.Drawing.SystemColors.Window
        Me.Agenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Agenda.Location = New System.Drawing.Point(0, 0)
        Me.Agenda.Name = "ocxRadioListado_FechasMinMax"
        Me.Agenda.Size = New System.Drawing.Size(198, 76)
        Me.Agenda.TabIndex = 0
        '
        'PanelReport
        '
        Me.PanelReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelReport.Controls.Add(Me.Report)
        Me.PanelReport.Location = New System.Drawing.Point(703, 375)
        Me.PanelReport.Name = "pnlBotonPDF_AccesoImportacion"
        Me.PanelReport.Size = New System.Drawing.Size(200, 100)
        Me.PanelReport.TabIndex = 20
        '
        'Report
        '
        Me.Report.BackColor = System.Drawing.SystemColors.Window
        Me.Report.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Report.Location = New System.Drawing.Point(0, 0)
        Me.Report.Name = "ocxPlantilla_BtnImprimir"
        Me.Report.Size = New System.Drawing.Size(198, 98)
        Me.Report.TabIndex = 0
        '
        'CloseTimer
        '
        Me.CloseTimer.Interval = 500
        '
        'PanelItems
        '
        Me.PanelItems.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelItems.Controls.Add(Me.Items)
        Me.PanelItems.Location = New System.Drawing.Point(445, 397)
        Me.PanelItems.Name = "pnlCheckResponsables"
        Me.PanelItems.Size = New System.Drawing.Size(200, 100)
        Me.PanelItems.TabIndex = 21
        '
        'Items
        '
        Me.Items.BackColor = System.Drawing.Color.White
        Me.Items.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Items.Location = New System.Drawing.Point(0, 0)
        Me.Items.Name = "ocxCheckResponsables"
        Me.Items.Size = New System.Drawing.Size(198, 98)
        Me.Items.TabIndex = 0
        '
        'PanelReview
        '
        Me.PanelReview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelReview.Controls.Add(Me.Review)
        Me.PanelReview.Location = New System.Drawing.Point(297, 211)
        Me.PanelReview.Name = "pnlRadioEstadosMinMax"
        Me.PanelReview.Size = New System.Drawing.Size(200, 100)
        Me.PanelReview.TabIndex = 22
        '
        'Review
        '
        Me.Review.BackColor = System.Drawing.Color.White
        Me.Review.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Review.Location = New System.Drawing.Point(0, 0)
        Me.Review.Name = "ocxRadioEstados_FechasMinMax"
        Me.Review.Size = New System.Drawing.Size(198, 98)
        Me.Review.TabIndex = 0
        '
        'PanelTasks
        '
        Me.PanelTasks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTasks.Controls.Add(Me.Tasks)
        Me.PanelTasks.Location = New System.Drawing.Point(178, 89)
        Me.PanelTasks.Name = "pnlCheckEstados"
        Me.PanelTasks.Size = New System.Drawing.Size(200, 100)
        Me.PanelTasks.TabIndex = 23
        '
        'Tasks
        '
        Me.Tasks.BackColor = System.Drawing.Color.White
        Me.Tasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tasks.Location = New System.Drawing.Point(0, 0)
        Me.Tasks.Name = "ocxCheckEstados"
        Me.Tasks.Size = New System.Drawing.Size(198, 98)
        Me.Tasks.TabIndex = 0
        '
        'PanelSubtasks
        '
        Me.PanelSubtasks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSubtasks.Controls.Add(Me.Subtasks)
        Me.PanelSubtasks.Location = New System.Drawing.Point(38, 281)
        Me.PanelSubtasks.Name = "pnlRadioEstados_Busquedas"
        Me.PanelSubtasks.Size = New System.Drawing.Size(200, 100)
        Me.PanelSubtasks.TabIndex = 23
        '
        'Subtasks
        '
        Me.Subtasks.BackColor = System.Drawing.Color.White
        Me.Subtasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Subtasks.Location = New System.Drawing.Point(0, 0)
        Me.Subtasks.Name = "ocxCheckEstados_Busquedas"
        Me.Subtasks.Size = New System.Drawing.Size(198, 98)
        Me.Subtasks.TabIndex = 0
        '
        'PanelExtra
        '
        Me.PanelExtra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelExtra.Location = New System.Drawing.Point(546, 161)
        Me.PanelExtra.Name = "pnlRadioEstados_Busca2"
        Me.PanelExtra.Size = New System.Drawing.Size(200, 100)
        Me.PanelExtra.TabIndex = 24
        '
        'PanelSpare
        '
        Me.PanelSpare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSpare.Location = New System.Drawing.Point(514, 72)
        Me.PanelSpare.Name = "Panel_Aux"
        Me.PanelSpare.Size = New System.Drawing.Size(200, 100)
        Me.PanelSpare.TabIndex = 24
        '
        'PanelSecondNotes
        '
        Me.PanelSecondNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSecondNotes.Controls.Add(Me.SecondNotes)
        Me.PanelSecondNotes.Location = New System.Drawing.Point(67, 248)
        Me.PanelSecondNotes.Name = "Panel_Aux2"
        Me.PanelSecondNotes.Size = New System.Drawing.Size(660, 77)
        Me.PanelSecondNotes.TabIndex = 25
        '
        'SecondNotes
        '
        Me.SecondNotes.BackColor = System.Drawing.SystemColors.Window
        Me.SecondNotes.DiasCierre = 0
        Me.SecondNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondNotes.Location = New System.Drawing.Point(0, 0)
        Me.SecondNotes.Name = "ocxObservacionesNuevoProgramado_FichaInspecciones"
        Me.SecondNotes.Observaciones = String.Empty
        Me.SecondNotes.Size = New System.Drawing.Size(658, 75)
        Me.SecondNotes.TabIndex = 0
        Me.SecondNotes.UsuarioProgramado = CType(0, Long)
        '
        'PanelResults
        '
        Me.PanelResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelResults.Controls.Add(Me.Results)
        Me.PanelResults.Location = New System.Drawing.Point(195, 420)
        Me.PanelResults.Name = "pnllistadoFamiliasFichaInspecciones"
        Me.PanelResults.Size = New System.Drawing.Size(200, 100)
        Me.PanelResults.TabIndex = 27
        '
        'Results
        '
        Me.Results.BackColor = System.Drawing.Color.White
        Me.Results.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Results.Location = New System.Drawing.Point(0, 0)
        Me.Results.Name = "ocxListado_FamiliasFichaInspecciones"
        Me.Results.Size = New System.Drawing.Size(198, 98)
        Me.Results.TabIndex = 27
        '
        'frm_acActividad
        '
        Me.ClientSize = New System.Drawing.Size(794, 572)
        Me.Controls.Add(Me.PanelResults)
        Me.Controls.Add(Me.PanelDocuments)
        Me.Controls.Add(Me.PanelSecondNotes)
        Me.Controls.Add(Me.PanelSpare)
        Me.Controls.Add(Me.PanelExtra)
        Me.Controls.Add(Me.PanelSubtasks)
        Me.Controls.Add(Me.PanelTasks)
        Me.Controls.Add(Me.PanelReview)
        Me.Controls.Add(Me.PanelItems)
        Me.Controls.Add(Me.PanelReport)
        Me.Controls.Add(Me.PanelAgenda)
        Me.Controls.Add(Me.PanelObservations)
        Me.Controls.Add(Me.PanelHeader)
        Me.Controls.Add(Me.PanelDocumentacion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_acActividad"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelDocumentacion, 0)
        Me.Controls.SetChildIndex(Me.PanelHeader, 0)
        Me.Controls.SetChildIndex(Me.PanelObservations, 0)
        Me.Controls.SetChildIndex(Me.PanelAgenda, 0)
        Me.Controls.SetChildIndex(Me.PanelReport, 0)
        Me.Controls.SetChildIndex(Me.PanelItems, 0)
        Me.Controls.SetChildIndex(Me.PanelReview, 0)
        Me.Controls.SetChildIndex(Me.PanelTasks, 0)
        Me.Controls.SetChildIndex(Me.PanelSubtasks, 0)
        Me.Controls.SetChildIndex(Me.PanelExtra, 0)
        Me.Controls.SetChildIndex(Me.PanelSpare, 0)
        Me.Controls.SetChildIndex(Me.PanelSecondNotes, 0)
        Me.Controls.SetChildIndex(Me.PanelDocuments, 0)
        Me.Controls.SetChildIndex(Me.PanelResults, 0)
        Me.PanelDocumentacion.ResumeLayout(False)
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelObservations.ResumeLayout(False)
        Me.PanelDocuments.ResumeLayout(False)
        Me.PanelAgenda.ResumeLayout(False)
        Me.PanelReport.ResumeLayout(False)
        Me.PanelItems.ResumeLayout(False)
        Me.PanelReview.ResumeLayout(False)
        Me.PanelTasks.ResumeLayout(False)
        Me.PanelSubtasks.ResumeLayout(False)
        Me.PanelSecondNotes.ResumeLayout(False)
        Me.PanelResults.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelDocumentacion As System.Windows.Forms.Panel
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents PanelObservations As System.Windows.Forms.Panel
    Friend WithEvents ReloadTimer As System.Windows.Forms.Timer
    Friend WithEvents PanelDocuments As System.Windows.Forms.Panel
    Friend WithEvents PanelAgenda As System.Windows.Forms.Panel
    Friend WithEvents Agenda As Fenleza.AgendaPanel
    Friend WithEvents Notes As Fenleza.ActivityDetailControl
    Friend WithEvents Documentacion As DrataLor.ocxDocumentacion
    Friend WithEvents Documents As Fenleza.DocumentsPanel
    Friend WithEvents PanelReport As System.Windows.Forms.Panel
    Friend WithEvents Report As Fenleza.ActivityReviewControl
    Friend WithEvents CloseTimer As System.Windows.Forms.Timer
    Friend WithEvents PanelItems As System.Windows.Forms.Panel
    Friend WithEvents Items As Fenleza.ItemsPanel
    Friend WithEvents PanelReview As System.Windows.Forms.Panel
    Friend WithEvents Review As Fenleza.WorkflowLineView
    Friend WithEvents PanelTasks As System.Windows.Forms.Panel
    Friend WithEvents Tasks As Fenleza.DetailPanel
    Friend WithEvents PanelSubtasks As System.Windows.Forms.Panel
    Friend WithEvents Subtasks As Fenleza.DetailPanel
    Friend WithEvents PanelExtra As System.Windows.Forms.Panel
    Friend WithEvents PanelSpare As System.Windows.Forms.Panel
    Friend WithEvents PanelSecondNotes As System.Windows.Forms.Panel
    Friend WithEvents SecondNotes As Fenleza.ActivityDetailControl
    Friend WithEvents PanelResults As System.Windows.Forms.Panel
    Friend WithEvents Results As Fenleza.WorkflowLineControl
End Class
