' Control fields of ItemEditorControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ItemEditorControl
    Friend Function GetActionPanel() As System.Windows.Forms.Panel
        Return _actionPanel
    End Function
    Friend WithEvents ActivityPanel As New System.Windows.Forms.Panel
    Friend Function GetActivityPanel() As System.Windows.Forms.Panel
        Return ActivityPanel
    End Function
    Friend WithEvents ActivityTypeLabel As New System.Windows.Forms.Label
    Friend Function GetActivityTypeLabel() As System.Windows.Forms.Label
        Return ActivityTypeLabel
    End Function
    Friend WithEvents AttachmentPanel As New System.Windows.Forms.Panel
    Friend Function GetAttachmentPanel() As System.Windows.Forms.Panel
        Return AttachmentPanel
    End Function
    Friend Function GetButtonCancel() As System.Windows.Forms.Button
        Return _buttonCancel
    End Function
    Friend Function GetButtonClose() As System.Windows.Forms.Button
        Return _buttonClose
    End Function
    Friend Function GetButtonConfirm() As System.Windows.Forms.Button
        Return _buttonConfirm
    End Function
    Friend Function GetButtonEdit() As System.Windows.Forms.Button
        Return _buttonEdit
    End Function
    Friend Function GetButtonFilterApply() As System.Windows.Forms.Button
        Return _buttonFilterApply
    End Function
    Friend Function GetButtonHelp() As System.Windows.Forms.Button
        Return _buttonHelp
    End Function
    Friend Function GetButtonRefresh() As System.Windows.Forms.Button
        Return _buttonRefresh
    End Function
    Friend Function GetButtonSave() As System.Windows.Forms.Button
        Return _buttonSave
    End Function
    Friend Function GetClearButton() As System.Windows.Forms.Button
        Return _clearButton
    End Function
    Friend Function GetCodeTextBox() As System.Windows.Forms.TextBox
        Return _codeTextBox
    End Function
    Friend WithEvents DeadlineLabel As New System.Windows.Forms.Label
    Friend Function GetDeadlineLabel() As System.Windows.Forms.Label
        Return DeadlineLabel
    End Function
    Friend WithEvents EndDateLabel As New System.Windows.Forms.Label
    Friend Function GetEndDateLabel() As System.Windows.Forms.Label
        Return EndDateLabel
    End Function
    Friend Function GetFilterTextBox() As System.Windows.Forms.TextBox
        Return _filterTextBox
    End Function
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return _footerPanel
    End Function
    Friend WithEvents GridPanel As New System.Windows.Forms.Panel
    Friend Function GetGridPanel() As System.Windows.Forms.Panel
        Return GridPanel
    End Function
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return _headerPanel
    End Function
    Friend WithEvents HelpPanel As New System.Windows.Forms.Panel
    Friend Function GetHelpPanel() As System.Windows.Forms.Panel
        Return HelpPanel
    End Function
    Friend WithEvents InfoPanel As New System.Windows.Forms.Panel
    Friend Function GetInfoPanel() As System.Windows.Forms.Panel
        Return InfoPanel
    End Function
    Friend Function GetItemListView() As System.Windows.Forms.ListView
        Return _resultsList
    End Function
    Friend WithEvents LabelAmount As New System.Windows.Forms.Label
    Friend Function GetLabelAmount() As System.Windows.Forms.Label
        Return LabelAmount
    End Function
    Friend WithEvents LabelDocumentName As New System.Windows.Forms.Label
    Friend Function GetLabelDocumentName() As System.Windows.Forms.Label
        Return LabelDocumentName
    End Function
    Friend Function GetLabelHint() As System.Windows.Forms.Label
        Return _labelHint
    End Function
    Friend WithEvents LabelOwner As New System.Windows.Forms.Label
    Friend Function GetLabelOwner() As System.Windows.Forms.Label
        Return LabelOwner
    End Function
    Friend WithEvents LabelTitle As New System.Windows.Forms.Label
    Friend Function GetLabelTitle() As System.Windows.Forms.Label
        Return LabelTitle
    End Function
    Friend WithEvents LabelWorkflow As New System.Windows.Forms.Label
    Friend Function GetLabelWorkflow() As System.Windows.Forms.Label
        Return LabelWorkflow
    End Function
    Friend WithEvents MessageLabel As New System.Windows.Forms.Label
    Friend Function GetMessageLabel() As System.Windows.Forms.Label
        Return MessageLabel
    End Function
    Friend WithEvents NoteLabel As New System.Windows.Forms.Label
    Friend Function GetNoteLabel() As System.Windows.Forms.Label
        Return NoteLabel
    End Function
    Friend WithEvents PanelActions As New System.Windows.Forms.Panel
    Friend Function GetPanelActions() As System.Windows.Forms.Panel
        Return PanelActions
    End Function
    Friend WithEvents PanelDetails As New System.Windows.Forms.Panel
    Friend Function GetPanelDetails() As System.Windows.Forms.Panel
        Return PanelDetails
    End Function
    Friend WithEvents PanelFooter As New System.Windows.Forms.Panel
    Friend Function GetPanelFooter() As System.Windows.Forms.Panel
        Return PanelFooter
    End Function
    Friend WithEvents PanelListHeader As New System.Windows.Forms.Panel
    Friend Function GetPanelListHeader() As System.Windows.Forms.Panel
        Return PanelListHeader
    End Function
    Friend WithEvents PreviousDocumentPanel As New System.Windows.Forms.Panel
    Friend Function GetPreviousDocumentPanel() As System.Windows.Forms.Panel
        Return PreviousDocumentPanel
    End Function
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return _refreshTimer
    End Function
    Friend WithEvents RowLabel As New System.Windows.Forms.Label
    Friend Function GetRowLabel() As System.Windows.Forms.Label
        Return RowLabel
    End Function
    Friend WithEvents SaveButton As New System.Windows.Forms.Button
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return SaveButton
    End Function
    Friend WithEvents SearchPanel As New System.Windows.Forms.Panel
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return SearchPanel
    End Function
    Friend Function GetSearchTextBox() As System.Windows.Forms.TextBox
        Return _searchTextBox
    End Function
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return _titleLabel
    End Function
    Friend WithEvents ToolbarLabel As New System.Windows.Forms.Label
    Friend Function GetToolbarLabel() As System.Windows.Forms.Label
        Return ToolbarLabel
    End Function
    Friend WithEvents ToolbarPanel As New System.Windows.Forms.Panel
    Friend Function GetToolbarPanel() As System.Windows.Forms.Panel
        Return ToolbarPanel
    End Function
    Friend WithEvents TotalLabel As New System.Windows.Forms.Label
    Friend Function GetTotalLabel() As System.Windows.Forms.Label
        Return TotalLabel
    End Function
End Class
