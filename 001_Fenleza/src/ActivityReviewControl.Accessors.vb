' Control fields of ActivityReviewControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ActivityReviewControl
    Friend Function GetActionToolbar() As System.Windows.Forms.ToolStrip
        Return actionToolbar
    End Function
    Friend Sub SetActionToolbar(ByVal value As System.Windows.Forms.ToolStrip)
        actionToolbar = value
    End Sub
    Friend Function GetAmountLabel() As System.Windows.Forms.Label
        Return amountLabel
    End Function
    Friend Function GetCodeLabel() As System.Windows.Forms.Label
        Return codeLabel
    End Function
    Friend Function GetContactListPanel() As System.Windows.Forms.Panel
        Return StepPanel
    End Function
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return dateLabel
    End Function
    Friend Function GetDescriptionTextBox() As System.Windows.Forms.TextBox
        Return descriptionTextBox
    End Function
    Friend Function GetDetailsPanel() As System.Windows.Forms.Panel
        Return detailsPanel
    End Function
    Friend Function GetDocumentTextBox() As System.Windows.Forms.TextBox
        Return TitleTextBox
    End Function
    Friend Function GetDocumentationControl() As DrataLor.ocxDocumentacion
        Return documentationControl
    End Function
    Friend Function GetDocumentationPanel() As System.Windows.Forms.Panel
        Return documentationPanel
    End Function
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return FooterPanel
    End Function
    Friend Function GetFooterToolbar() As System.Windows.Forms.ToolStrip
        Return footerToolbar
    End Function
    Friend Sub SetFooterToolbar(ByVal value As System.Windows.Forms.ToolStrip)
        footerToolbar = value
    End Sub
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return headerPanel
    End Function
    Friend WithEvents HistoryList As ButtonListPanel
    Friend Function GetHistoryList() As ButtonListPanel
        Return HistoryList
    End Function
    Friend Function GetLeftPanel() As System.Windows.Forms.Panel
        Return leftPanel
    End Function
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend Function GetListPanel() As System.Windows.Forms.Panel
        Return ListPanel
    End Function
    Friend WithEvents MainToolbar As System.Windows.Forms.ToolStrip
    Friend Function GetMainToolbar() As System.Windows.Forms.ToolStrip
        Return MainToolbar
    End Function
    Friend Sub SetMainToolbar(ByVal value As System.Windows.Forms.ToolStrip)
        MainToolbar = value
    End Sub
    Friend WithEvents NotePanel As System.Windows.Forms.Panel
    Friend Function GetNoteTextBox() As System.Windows.Forms.TextBox
        Return noteTextBox
    End Function
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents StepEditor As ActivityDetailControl
    Friend Function GetStepEditor() As ActivityDetailControl
        Return StepEditor
    End Function
    Friend WithEvents StepPanel As System.Windows.Forms.Panel
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return SummaryPanel
    End Function
    Friend WithEvents TaskList As ButtonListPanel
    Friend Function GetTaskList() As ButtonListPanel
        Return TaskList
    End Function
    Friend WithEvents ToolPanel As System.Windows.Forms.Panel
    Friend Function GetToolPanel() As System.Windows.Forms.Panel
        Return ToolPanel
    End Function
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend Function GetTypeLabel() As System.Windows.Forms.Label
        Return TypeLabel
    End Function
End Class
