' Control fields of CaptureDashboard that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class CaptureDashboard
    Friend Function GetBottomPanel() As System.Windows.Forms.Panel
        Return bottomPanel
    End Function
    Friend Sub SetBottomPanel(ByVal value As System.Windows.Forms.Panel)
        bottomPanel = value
    End Sub
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend Function GetButtonPanel() As System.Windows.Forms.Panel
        Return ButtonPanel
    End Function
    Friend Sub SetButtonPanel(ByVal value As System.Windows.Forms.Panel)
        ButtonPanel = value
    End Sub
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend Function GetCancelButton() As System.Windows.Forms.Button
        Return CancelButton
    End Function
    Friend Sub SetCancelButton(ByVal value As System.Windows.Forms.Button)
        CancelButton = value
    End Sub
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend Function GetCaptionLabel() As System.Windows.Forms.Label
        Return CaptionLabel
    End Function
    Friend Sub SetCaptionLabel(ByVal value As System.Windows.Forms.Label)
        CaptionLabel = value
    End Sub
    Friend Shadows WithEvents Capture As objCaptura.Captura
    Friend Function GetCapture() As objCaptura.Captura
        Return Capture
    End Function
    Friend Sub SetCapture(ByVal value As objCaptura.Captura)
        Capture = value
    End Sub
    Friend WithEvents ClockLabel As System.Windows.Forms.Label
    Friend Function GetClockLabel() As System.Windows.Forms.Label
        Return ClockLabel
    End Function
    Friend Sub SetClockLabel(ByVal value As System.Windows.Forms.Label)
        ClockLabel = value
    End Sub
    Friend Function GetCodeTextBox() As System.Windows.Forms.TextBox
        Return codeTextBox
    End Function
    Friend Sub SetCodeTextBox(ByVal value As System.Windows.Forms.TextBox)
        codeTextBox = value
    End Sub
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return contentPanel
    End Function
    Friend Sub SetContentPanel(ByVal value As System.Windows.Forms.Panel)
        contentPanel = value
    End Sub
    Friend Function GetCountLabel() As System.Windows.Forms.Label
        Return countLabel
    End Function
    Friend Sub SetCountLabel(ByVal value As System.Windows.Forms.Label)
        countLabel = value
    End Sub
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return dateLabel
    End Function
    Friend Sub SetDateLabel(ByVal value As System.Windows.Forms.Label)
        dateLabel = value
    End Sub
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend Function GetDeleteButton() As System.Windows.Forms.Button
        Return DeleteButton
    End Function
    Friend Sub SetDeleteButton(ByVal value As System.Windows.Forms.Button)
        DeleteButton = value
    End Sub
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend Function GetDescriptionLabel() As System.Windows.Forms.Label
        Return DescriptionLabel
    End Function
    Friend Sub SetDescriptionLabel(ByVal value As System.Windows.Forms.Label)
        DescriptionLabel = value
    End Sub
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return detailPanel
    End Function
    Friend Sub SetDetailPanel(ByVal value As System.Windows.Forms.Panel)
        detailPanel = value
    End Sub
    Friend WithEvents EditPanel As System.Windows.Forms.Panel
    Friend Function GetEditPanel() As System.Windows.Forms.Panel
        Return EditPanel
    End Function
    Friend Sub SetEditPanel(ByVal value As System.Windows.Forms.Panel)
        EditPanel = value
    End Sub
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend Function GetErrorLabel() As System.Windows.Forms.Label
        Return ErrorLabel
    End Function
    Friend Sub SetErrorLabel(ByVal value As System.Windows.Forms.Label)
        ErrorLabel = value
    End Sub
    Friend Function GetFilterTextBox() As System.Windows.Forms.TextBox
        Return filterTextBox
    End Function
    Friend Sub SetFilterTextBox(ByVal value As System.Windows.Forms.TextBox)
        filterTextBox = value
    End Sub
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return footerPanel
    End Function
    Friend Sub SetFooterPanel(ByVal value As System.Windows.Forms.Panel)
        footerPanel = value
    End Sub
    Friend Function GetGridPanel() As System.Windows.Forms.Panel
        Return gridPanel
    End Function
    Friend Sub SetGridPanel(ByVal value As System.Windows.Forms.Panel)
        gridPanel = value
    End Sub
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend Function GetHeaderLabel() As System.Windows.Forms.Label
        Return HeaderLabel
    End Function
    Friend Sub SetHeaderLabel(ByVal value As System.Windows.Forms.Label)
        HeaderLabel = value
    End Sub
    Friend Function GetHintLabel() As System.Windows.Forms.Label
        Return hintLabel
    End Function
    Friend Sub SetHintLabel(ByVal value As System.Windows.Forms.Label)
        hintLabel = value
    End Sub
    Friend Function GetInfoLabel() As System.Windows.Forms.Label
        Return infoLabel
    End Function
    Friend Sub SetInfoLabel(ByVal value As System.Windows.Forms.Label)
        infoLabel = value
    End Sub
    Friend Function GetLeftPanel() As System.Windows.Forms.Panel
        Return leftPanel
    End Function
    Friend Sub SetLeftPanel(ByVal value As System.Windows.Forms.Panel)
        leftPanel = value
    End Sub
    Friend WithEvents LookupButton As New System.Windows.Forms.Button
    Friend Function GetLookupButton() As System.Windows.Forms.Button
        Return LookupButton
    End Function
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend Function GetMainPanel() As System.Windows.Forms.Panel
        Return MainPanel
    End Function
    Friend Sub SetMainPanel(ByVal value As System.Windows.Forms.Panel)
        MainPanel = value
    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.ToolStrip
    Friend Function GetMenuStrip() As System.Windows.Forms.ToolStrip
        Return MenuStrip
    End Function
    Friend Sub SetMenuStrip(ByVal value As System.Windows.Forms.ToolStrip)
        MenuStrip = value
    End Sub
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend Function GetMessageLabel() As System.Windows.Forms.Label
        Return MessageLabel
    End Function
    Friend Sub SetMessageLabel(ByVal value As System.Windows.Forms.Label)
        MessageLabel = value
    End Sub
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend Function GetNextButton() As System.Windows.Forms.Button
        Return NextButton
    End Function
    Friend Sub SetNextButton(ByVal value As System.Windows.Forms.Button)
        NextButton = value
    End Sub
    Friend Function GetNoteLabel() As System.Windows.Forms.Label
        Return noteLabel
    End Function
    Friend Sub SetNoteLabel(ByVal value As System.Windows.Forms.Label)
        noteLabel = value
    End Sub
    Friend Function GetPageLabel() As System.Windows.Forms.Label
        Return pageLabel
    End Function
    Friend Sub SetPageLabel(ByVal value As System.Windows.Forms.Label)
        pageLabel = value
    End Sub
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend Function GetProgressLabel() As System.Windows.Forms.Label
        Return ProgressLabel
    End Function
    Friend Sub SetProgressLabel(ByVal value As System.Windows.Forms.Label)
        ProgressLabel = value
    End Sub
    Friend Function GetReferenceTextBox() As System.Windows.Forms.TextBox
        Return ValueTextBox
    End Function
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return refreshTimer
    End Function
    Friend Sub SetRefreshTimer(ByVal value As System.Windows.Forms.Timer)
        refreshTimer = value
    End Sub
    Friend Function GetResultLabel() As System.Windows.Forms.Label
        Return resultLabel
    End Function
    Friend Sub SetResultLabel(ByVal value As System.Windows.Forms.Label)
        resultLabel = value
    End Sub
    Friend Function GetRightPanel() As System.Windows.Forms.Panel
        Return rightPanel
    End Function
    Friend Sub SetRightPanel(ByVal value As System.Windows.Forms.Panel)
        rightPanel = value
    End Sub
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return saveButton
    End Function
    Friend Sub SetSaveButton(ByVal value As System.Windows.Forms.Button)
        saveButton = value
    End Sub
    Friend Function GetSearchControl() As DrataLor.ocxBuscar
        Return searchControl
    End Function
    Friend Sub SetSearchControl(ByVal value As DrataLor.ocxBuscar)
        searchControl = value
    End Sub
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend Function GetSearchTextBox() As System.Windows.Forms.TextBox
        Return SearchTextBox
    End Function
    Friend Sub SetSearchTextBox(ByVal value As System.Windows.Forms.TextBox)
        SearchTextBox = value
    End Sub
    Friend Function GetSidePanel() As System.Windows.Forms.Panel
        Return sidePanel
    End Function
    Friend Sub SetSidePanel(ByVal value As System.Windows.Forms.Panel)
        sidePanel = value
    End Sub
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return statusLabel
    End Function
    Friend Sub SetStatusLabel(ByVal value As System.Windows.Forms.Label)
        statusLabel = value
    End Sub
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend Function GetStatusPanel() As System.Windows.Forms.Panel
        Return StatusPanel
    End Function
    Friend Sub SetStatusPanel(ByVal value As System.Windows.Forms.Panel)
        StatusPanel = value
    End Sub
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return titleLabel
    End Function
    Friend Sub SetTitleLabel(ByVal value As System.Windows.Forms.Label)
        titleLabel = value
    End Sub
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend Function GetToolbarPanel() As System.Windows.Forms.Panel
        Return ToolbarPanel
    End Function
    Friend Sub SetToolbarPanel(ByVal value As System.Windows.Forms.Panel)
        ToolbarPanel = value
    End Sub
    Friend Function GetTopPanel() As System.Windows.Forms.Panel
        Return topPanel
    End Function
    Friend Sub SetTopPanel(ByVal value As System.Windows.Forms.Panel)
        topPanel = value
    End Sub
    Friend Function GetTotalLabel() As System.Windows.Forms.Label
        Return totalLabel
    End Function
    Friend Sub SetTotalLabel(ByVal value As System.Windows.Forms.Label)
        totalLabel = value
    End Sub
    Friend Function GetTotalLinesLabel() As System.Windows.Forms.Label
        Return CaptionLabel
    End Function
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend Function GetValueTextBox() As System.Windows.Forms.TextBox
        Return ValueTextBox
    End Function
    Friend Sub SetValueTextBox(ByVal value As System.Windows.Forms.TextBox)
        ValueTextBox = value
    End Sub
End Class
