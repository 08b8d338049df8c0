Partial NotInheritable Class ItemEditorControl
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me._resultsList = New System.Windows.Forms.ListView()
        Me._resultsColumn = New System.Windows.Forms.ColumnHeader()
        Me._headerPanel = New System.Windows.Forms.Panel()
        Me._titleLabel = New System.Windows.Forms.Label()
        Me._actionPanel = New System.Windows.Forms.Panel()
        Me._footerPanel = New System.Windows.Forms.Panel()
        Me._codeTextBox = New System.Windows.Forms.TextBox()
        Me._searchTextBox = New System.Windows.Forms.TextBox()
        Me._filterTextBox = New System.Windows.Forms.TextBox()
        Me._buttonConfirm = New System.Windows.Forms.Button()
        Me._buttonEdit = New System.Windows.Forms.Button()
        Me._buttonCancel = New System.Windows.Forms.Button()
        Me._labelHint = New System.Windows.Forms.Label()
        Me._clearButton = New System.Windows.Forms.Button()
        Me._buttonSave = New System.Windows.Forms.Button()
        Me._buttonRefresh = New System.Windows.Forms.Button()
        Me._buttonClose = New System.Windows.Forms.Button()
        Me._buttonFilterApply = New System.Windows.Forms.Button()
        Me._buttonHelp = New System.Windows.Forms.Button()
        Me._refreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.SuspendLayout()
        '
        '_resultsList
        '
        Me._resultsList.Columns.Add(Me._resultsColumn)
        Me._resultsList.Dock = System.Windows.Forms.DockStyle.Left
        Me._resultsList.FullRowSelect = True
        Me._resultsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me._resultsList.HideSelection = False
        Me._resultsList.MultiSelect = False
        Me._resultsList.Size = New System.Drawing.Size(230, 400)
        Me._resultsList.View = System.Windows.Forms.View.Details
        Me._resultsColumn.Width = 205
        '
        'SearchPanel: the entry's follow-up detail
        '
        Me._headerPanel.Controls.Add(Me._titleLabel)
        Me._actionPanel.Controls.Add(Me.TotalLabel)
        Me.ToolbarPanel.Controls.Add(Me.ToolbarLabel)
        Me.PanelActions.Controls.Add(Me._buttonEdit)
        Me.AttachmentPanel.Controls.Add(Me._clearButton)
        Me.PanelFooter.Controls.Add(Me._buttonCancel)
        Me.PanelFooter.Controls.Add(Me._labelHint)
        Me._footerPanel.Controls.Add(Me.PanelFooter)
        Me.SearchPanel.Controls.Add(Me._footerPanel)
        Me.SearchPanel.Controls.Add(Me.PanelDetails)
        Me.SearchPanel.Controls.Add(Me.AttachmentPanel)
        Me.SearchPanel.Controls.Add(Me.HelpPanel)
        Me.SearchPanel.Controls.Add(Me.SaveButton)
        Me.SearchPanel.Controls.Add(Me.PanelActions)
        Me.SearchPanel.Controls.Add(Me.ToolbarPanel)
        Me.SearchPanel.Controls.Add(Me._actionPanel)
        Me.SearchPanel.Controls.Add(Me._filterTextBox)
        Me.SearchPanel.Controls.Add(Me.NoteLabel)
        Me.SearchPanel.Controls.Add(Me._searchTextBox)
        Me.SearchPanel.Controls.Add(Me._codeTextBox)
        Me.SearchPanel.Controls.Add(Me.DeadlineLabel)
        Me.SearchPanel.Controls.Add(Me.EndDateLabel)
        Me.SearchPanel.Controls.Add(Me.RowLabel)
        Me.SearchPanel.Controls.Add(Me._buttonConfirm)
        Me.SearchPanel.Controls.Add(Me.ActivityTypeLabel)
        Me.SearchPanel.Controls.Add(Me._headerPanel)
        Me._footerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.AttachmentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HelpPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SaveButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelActions.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me._actionPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me._filterTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.NoteLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me._searchTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me._codeTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.DeadlineLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.EndDateLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RowLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me._buttonConfirm.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActivityTypeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me._headerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchPanel.AutoScroll = True
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'GridPanel: the activity or document detail
        '
        Me.ActivityPanel.Controls.Add(Me._buttonRefresh)
        Me.ActivityPanel.Controls.Add(Me._buttonSave)
        Me.ActivityPanel.Controls.Add(Me.MessageLabel)
        Me.ActivityPanel.Controls.Add(Me.LabelTitle)
        Me.PreviousDocumentPanel.Controls.Add(Me._buttonFilterApply)
        Me.InfoPanel.Controls.Add(Me._buttonHelp)
        Me.InfoPanel.Controls.Add(Me.PreviousDocumentPanel)
        Me.InfoPanel.Controls.Add(Me.LabelDocumentName)
        Me.InfoPanel.Controls.Add(Me._buttonClose)
        Me.InfoPanel.Controls.Add(Me.LabelOwner)
        Me.InfoPanel.Controls.Add(Me.LabelAmount)
        Me.GridPanel.Controls.Add(Me.InfoPanel)
        Me.GridPanel.Controls.Add(Me.ActivityPanel)
        Me.GridPanel.Controls.Add(Me.LabelWorkflow)
        Me._buttonRefresh.Dock = System.Windows.Forms.DockStyle.Top
        Me._buttonSave.Dock = System.Windows.Forms.DockStyle.Top
        Me.MessageLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActivityPanel.AutoSize = True
        Me._buttonHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PreviousDocumentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelDocumentName.Dock = System.Windows.Forms.DockStyle.Top
        Me._buttonClose.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelOwner.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoPanel.AutoSize = True
        Me._buttonFilterApply.Dock = System.Windows.Forms.DockStyle.Top
        Me.PreviousDocumentPanel.AutoSize = True
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActivityPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelWorkflow.Dock = System.Windows.Forms.DockStyle.Top
        Me._titleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me._headerPanel.AutoSize = True
        Me.TotalLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me._actionPanel.AutoSize = True
        Me.ToolbarLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.AutoSize = True
        Me._buttonEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelActions.AutoSize = True
        Me._clearButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.AttachmentPanel.AutoSize = True
        Me._buttonCancel.Dock = System.Windows.Forms.DockStyle.Top
        Me._labelHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFooter.AutoSize = True
        Me.PanelFooter.Dock = System.Windows.Forms.DockStyle.Top
        Me._footerPanel.AutoSize = True
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Visible = False
        Me.PanelListHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelListHeader.Visible = False
        '
        'ItemEditorControl
        '
        Me.Controls.Add(Me.SearchPanel)
        Me.Controls.Add(Me.GridPanel)
        Me.Controls.Add(Me._resultsList)
        Me.Controls.Add(Me.PanelListHeader)
        Me.Size = New System.Drawing.Size(620, 400)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents _resultsList As System.Windows.Forms.ListView
    Friend WithEvents _resultsColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _subtitleLabel As System.Windows.Forms.Label
    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents _resultsPanel As System.Windows.Forms.Panel
    Friend WithEvents _codeLabel As System.Windows.Forms.Label
    Friend WithEvents _descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents _statusLabel As System.Windows.Forms.Label
    Friend WithEvents _filterPanel As System.Windows.Forms.Panel
    Friend WithEvents _filterLabel As System.Windows.Forms.Label
    Friend WithEvents _filterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _searchLabel As System.Windows.Forms.Label
    Friend WithEvents _searchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _searchButtonLabel As System.Windows.Forms.Label
    Friend WithEvents _searchButton As System.Windows.Forms.Button
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents _dateValueLabel As System.Windows.Forms.Label
    Friend WithEvents _datePanel As System.Windows.Forms.Panel
    Friend WithEvents _dateCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents _detailPanel As System.Windows.Forms.Panel
    Friend WithEvents _detailHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents _detailBodyPanel As System.Windows.Forms.Panel
    Friend WithEvents _detailFooterPanel As System.Windows.Forms.Panel
    Friend WithEvents _actionPanel As System.Windows.Forms.Panel
    Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
    Friend WithEvents _statePanel As System.Windows.Forms.Panel
    Friend WithEvents _summaryPanel As System.Windows.Forms.Panel
    Friend WithEvents _totalsPanel As System.Windows.Forms.Panel
    Friend WithEvents _quantityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _quantityLabel As System.Windows.Forms.Label
    Friend WithEvents _referenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _referenceLabel As System.Windows.Forms.Label
    Friend WithEvents _referencePanel As System.Windows.Forms.Panel
    Friend WithEvents _clearButton As System.Windows.Forms.Button
    Friend WithEvents _commandPanel As System.Windows.Forms.Panel
    Friend WithEvents _printButton As System.Windows.Forms.Button
    Friend WithEvents _footerPanel As System.Windows.Forms.Panel
    Friend WithEvents _originLabel As System.Windows.Forms.Label
    Friend WithEvents _destinationLabel As System.Windows.Forms.Label
    Friend WithEvents _carrierLabel As System.Windows.Forms.Label
    Friend WithEvents _weightLabel As System.Windows.Forms.Label
    Friend WithEvents _notesLabel As System.Windows.Forms.Label
    Friend WithEvents _originPanel As System.Windows.Forms.Panel
    Friend WithEvents _destinationPanel As System.Windows.Forms.Panel
    Friend WithEvents _carrierPanel As System.Windows.Forms.Panel
    Friend WithEvents _weightCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents _weightValueLabel As System.Windows.Forms.Label
    Friend WithEvents _notesPanel As System.Windows.Forms.Panel
    Friend WithEvents _notesCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents _notesValueLabel As System.Windows.Forms.Label
    Friend WithEvents _historyPanel As System.Windows.Forms.Panel
    Friend WithEvents _historyHeaderPanel As System.Windows.Forms.Panel
End Class
