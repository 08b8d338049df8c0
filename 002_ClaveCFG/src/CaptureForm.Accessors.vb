' Control fields of CaptureForm that its files create in InitializeComponent or reach through Get/Set accessors, with those accessors.
Partial Class CaptureForm
    Friend _activeCapture As objCaptura.Captura
    Friend Function GetActiveCapture() As objCaptura.Captura
        Return _activeCapture
    End Function
    Friend Function GetAddButton() As System.Windows.Forms.Button
        Return _addButton
    End Function
    Friend _autoSaveCheck As System.Windows.Forms.CheckBox
    Friend Function GetAutoSaveCheck() As System.Windows.Forms.CheckBox
        Return _autoSaveCheck
    End Function
    Friend _borderPanel As System.Windows.Forms.Panel
    Friend Function GetBorderPanel() As System.Windows.Forms.Panel
        Return _borderPanel
    End Function
    Friend _bottomPanel As System.Windows.Forms.Panel
    Friend Function GetBottomPanel() As System.Windows.Forms.Panel
        Return _bottomPanel
    End Function
    Friend Function GetButtonPanel() As System.Windows.Forms.Panel
        Return _buttonPanel
    End Function
    Friend Function GetCancelButton() As System.Windows.Forms.Button
        Return _cancelButton
    End Function
    Friend Function GetCaptura() As objCaptura.Captura
        Return _captura
    End Function
    Friend Function GetCatalogLabel() As System.Windows.Forms.Label
        Return _catalogLabel
    End Function
    Friend Function GetCatalogPicker() As DrataLor.ocxCatalogoFiscal
        Return _catalogPicker
    End Function
    Friend _confirmCheck As System.Windows.Forms.CheckBox
    Friend Function GetConfirmCheck() As System.Windows.Forms.CheckBox
        Return _confirmCheck
    End Function
    Friend Function GetConfirmCheckBox() As System.Windows.Forms.CheckBox
        Return _confirmCheckBox
    End Function
    Friend _contentPanel As System.Windows.Forms.Panel
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return _contentPanel
    End Function
    Friend Function GetCountLabel() As System.Windows.Forms.Label
        Return _countLabel
    End Function
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return _dateLabel
    End Function
    Friend _debugCheck As System.Windows.Forms.CheckBox
    Friend Function GetDebugCheck() As System.Windows.Forms.CheckBox
        Return _debugCheck
    End Function
    Friend Function GetDetailLabel() As System.Windows.Forms.Label
        Return _detailLabel
    End Function
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return _detailPanel
    End Function
    Friend Function GetDetailPanel2() As System.Windows.Forms.Panel
        Return _detailPanel2
    End Function
    Friend Function GetDetailTextBox() As System.Windows.Forms.TextBox
        Return _detailTextBox
    End Function
    Friend _enabledCheck As System.Windows.Forms.CheckBox
    Friend Function GetEnabledCheck() As System.Windows.Forms.CheckBox
        Return _enabledCheck
    End Function
    Friend _errorLabel As System.Windows.Forms.Label
    Friend Function GetErrorLabel() As System.Windows.Forms.Label
        Return _errorLabel
    End Function
    Friend Function GetExportButton() As System.Windows.Forms.Button
        Return _exportButton
    End Function
    Friend _fieldList As System.Windows.Forms.ListView
    Friend Function GetFieldList() As System.Windows.Forms.ListView
        Return _fieldList
    End Function
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return _filterPanel
    End Function
    Friend _filterTextBox As System.Windows.Forms.TextBox
    Friend Function GetFilterTextBox() As System.Windows.Forms.TextBox
        Return _filterTextBox
    End Function
    Friend _firstLabel As System.Windows.Forms.Label
    Friend Function GetFirstLabel() As System.Windows.Forms.Label
        Return _firstLabel
    End Function
    Friend _firstPanel As System.Windows.Forms.Panel
    Friend Function GetFirstPanel() As System.Windows.Forms.Panel
        Return _firstPanel
    End Function
    Friend _footerCheck1 As System.Windows.Forms.CheckBox
    Friend Function GetFooterCheck1() As System.Windows.Forms.CheckBox
        Return _footerCheck1
    End Function
    Friend _footerCheck2 As System.Windows.Forms.CheckBox
    Friend Function GetFooterCheck2() As System.Windows.Forms.CheckBox
        Return _footerCheck2
    End Function
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return _footerPanel
    End Function
    Friend _group10Button1 As System.Windows.Forms.Button
    Friend Function GetGroup10Button1() As System.Windows.Forms.Button
        Return _group10Button1
    End Function
    Friend _group10Button2 As System.Windows.Forms.Button
    Friend Function GetGroup10Button2() As System.Windows.Forms.Button
        Return _group10Button2
    End Function
    Friend _group10Button3 As System.Windows.Forms.Button
    Friend Function GetGroup10Button3() As System.Windows.Forms.Button
        Return _group10Button3
    End Function
    Friend _group10Button4 As System.Windows.Forms.Button
    Friend Function GetGroup10Button4() As System.Windows.Forms.Button
        Return _group10Button4
    End Function
    Friend _group10Caption As System.Windows.Forms.Label
    Friend Function GetGroup10Caption() As System.Windows.Forms.Label
        Return _group10Caption
    End Function
    Friend _group10Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup10Column1() As System.Windows.Forms.ColumnHeader
        Return _group10Column1
    End Function
    Friend _group10Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup10Column2() As System.Windows.Forms.ColumnHeader
        Return _group10Column2
    End Function
    Friend _group10Label As System.Windows.Forms.Label
    Friend Function GetGroup10Label() As System.Windows.Forms.Label
        Return _group10Label
    End Function
    Friend _group10List As System.Windows.Forms.ListView
    Friend Function GetGroup10List() As System.Windows.Forms.ListView
        Return _group10List
    End Function
    Friend _group10Panel As System.Windows.Forms.Panel
    Friend Function GetGroup10Panel() As System.Windows.Forms.Panel
        Return _group10Panel
    End Function
    Friend _group10TextBox As System.Windows.Forms.TextBox
    Friend Function GetGroup10TextBox() As System.Windows.Forms.TextBox
        Return _group10TextBox
    End Function
    Friend _group11Button1 As System.Windows.Forms.Button
    Friend Function GetGroup11Button1() As System.Windows.Forms.Button
        Return _group11Button1
    End Function
    Friend _group11Button2 As System.Windows.Forms.Button
    Friend Function GetGroup11Button2() As System.Windows.Forms.Button
        Return _group11Button2
    End Function
    Friend _group11Button3 As System.Windows.Forms.Button
    Friend Function GetGroup11Button3() As System.Windows.Forms.Button
        Return _group11Button3
    End Function
    Friend _group11Button4 As System.Windows.Forms.Button
    Friend Function GetGroup11Button4() As System.Windows.Forms.Button
        Return _group11Button4
    End Function
    Friend _group11Button5 As System.Windows.Forms.Button
    Friend Function GetGroup11Button5() As System.Windows.Forms.Button
        Return _group11Button5
    End Function
    Friend _group11Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup11Column1() As System.Windows.Forms.ColumnHeader
        Return _group11Column1
    End Function
    Friend _group11Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup11Column2() As System.Windows.Forms.ColumnHeader
        Return _group11Column2
    End Function
    Friend _group11Label As System.Windows.Forms.Label
    Friend Function GetGroup11Label() As System.Windows.Forms.Label
        Return _group11Label
    End Function
    Friend _group11List As System.Windows.Forms.ListView
    Friend Function GetGroup11List() As System.Windows.Forms.ListView
        Return _group11List
    End Function
    Friend _group11Panel As System.Windows.Forms.Panel
    Friend Function GetGroup11Panel() As System.Windows.Forms.Panel
        Return _group11Panel
    End Function
    Friend _group12Button1 As System.Windows.Forms.Button
    Friend Function GetGroup12Button1() As System.Windows.Forms.Button
        Return _group12Button1
    End Function
    Friend _group12Button2 As System.Windows.Forms.Button
    Friend Function GetGroup12Button2() As System.Windows.Forms.Button
        Return _group12Button2
    End Function
    Friend _group12Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup12Column1() As System.Windows.Forms.ColumnHeader
        Return _group12Column1
    End Function
    Friend _group12Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup12Column2() As System.Windows.Forms.ColumnHeader
        Return _group12Column2
    End Function
    Friend _group12Label As System.Windows.Forms.Label
    Friend Function GetGroup12Label() As System.Windows.Forms.Label
        Return _group12Label
    End Function
    Friend _group12List As System.Windows.Forms.ListView
    Friend Function GetGroup12List() As System.Windows.Forms.ListView
        Return _group12List
    End Function
    Friend _group12Panel As System.Windows.Forms.Panel
    Friend Function GetGroup12Panel() As System.Windows.Forms.Panel
        Return _group12Panel
    End Function
    Friend _group13Button1 As System.Windows.Forms.Button
    Friend Function GetGroup13Button1() As System.Windows.Forms.Button
        Return _group13Button1
    End Function
    Friend _group13Button2 As System.Windows.Forms.Button
    Friend Function GetGroup13Button2() As System.Windows.Forms.Button
        Return _group13Button2
    End Function
    Friend _group13Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup13Column1() As System.Windows.Forms.ColumnHeader
        Return _group13Column1
    End Function
    Friend _group13Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup13Column2() As System.Windows.Forms.ColumnHeader
        Return _group13Column2
    End Function
    Friend _group13Label As System.Windows.Forms.Label
    Friend Function GetGroup13Label() As System.Windows.Forms.Label
        Return _group13Label
    End Function
    Friend _group13List As System.Windows.Forms.ListView
    Friend Function GetGroup13List() As System.Windows.Forms.ListView
        Return _group13List
    End Function
    Friend _group13Panel As System.Windows.Forms.Panel
    Friend Function GetGroup13Panel() As System.Windows.Forms.Panel
        Return _group13Panel
    End Function
    Friend _group14Button1 As System.Windows.Forms.Button
    Friend Function GetGroup14Button1() As System.Windows.Forms.Button
        Return _group14Button1
    End Function
    Friend _group14Button2 As System.Windows.Forms.Button
    Friend Function GetGroup14Button2() As System.Windows.Forms.Button
        Return _group14Button2
    End Function
    Friend _group14Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup14Column1() As System.Windows.Forms.ColumnHeader
        Return _group14Column1
    End Function
    Friend _group14Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup14Column2() As System.Windows.Forms.ColumnHeader
        Return _group14Column2
    End Function
    Friend _group14Label As System.Windows.Forms.Label
    Friend Function GetGroup14Label() As System.Windows.Forms.Label
        Return _group14Label
    End Function
    Friend _group14List As System.Windows.Forms.ListView
    Friend Function GetGroup14List() As System.Windows.Forms.ListView
        Return _group14List
    End Function
    Friend _group14Panel As System.Windows.Forms.Panel
    Friend Function GetGroup14Panel() As System.Windows.Forms.Panel
        Return _group14Panel
    End Function
    Friend _group15Label As System.Windows.Forms.Label
    Friend Function GetGroup15Label() As System.Windows.Forms.Label
        Return _group15Label
    End Function
    Friend _group15Panel As System.Windows.Forms.Panel
    Friend Function GetGroup15Panel() As System.Windows.Forms.Panel
        Return _group15Panel
    End Function
    Friend _group16Button1 As System.Windows.Forms.Button
    Friend Function GetGroup16Button1() As System.Windows.Forms.Button
        Return _group16Button1
    End Function
    Friend _group16Button2 As System.Windows.Forms.Button
    Friend Function GetGroup16Button2() As System.Windows.Forms.Button
        Return _group16Button2
    End Function
    Friend _group16Button3 As System.Windows.Forms.Button
    Friend Function GetGroup16Button3() As System.Windows.Forms.Button
        Return _group16Button3
    End Function
    Friend _group16Button4 As System.Windows.Forms.Button
    Friend Function GetGroup16Button4() As System.Windows.Forms.Button
        Return _group16Button4
    End Function
    Friend _group16Label As System.Windows.Forms.Label
    Friend Function GetGroup16Label() As System.Windows.Forms.Label
        Return _group16Label
    End Function
    Friend _group16Panel As System.Windows.Forms.Panel
    Friend Function GetGroup16Panel() As System.Windows.Forms.Panel
        Return _group16Panel
    End Function
    Friend _group17Caption As System.Windows.Forms.Label
    Friend Function GetGroup17Caption() As System.Windows.Forms.Label
        Return _group17Caption
    End Function
    Friend _group17Column As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup17Column() As System.Windows.Forms.ColumnHeader
        Return _group17Column
    End Function
    Friend _group17Label As System.Windows.Forms.Label
    Friend Function GetGroup17Label() As System.Windows.Forms.Label
        Return _group17Label
    End Function
    Friend _group17List As System.Windows.Forms.ListView
    Friend Function GetGroup17List() As System.Windows.Forms.ListView
        Return _group17List
    End Function
    Friend _group17Panel As System.Windows.Forms.Panel
    Friend Function GetGroup17Panel() As System.Windows.Forms.Panel
        Return _group17Panel
    End Function
    Friend _group18Check As System.Windows.Forms.CheckBox
    Friend Function GetGroup18Check() As System.Windows.Forms.CheckBox
        Return _group18Check
    End Function
    Friend _group18Panel As System.Windows.Forms.Panel
    Friend Function GetGroup18Panel() As System.Windows.Forms.Panel
        Return _group18Panel
    End Function
    Friend _group19Check As System.Windows.Forms.CheckBox
    Friend Function GetGroup19Check() As System.Windows.Forms.CheckBox
        Return _group19Check
    End Function
    Friend _group19Panel As System.Windows.Forms.Panel
    Friend Function GetGroup19Panel() As System.Windows.Forms.Panel
        Return _group19Panel
    End Function
    Friend _group1Button1 As System.Windows.Forms.Button
    Friend Function GetGroup1Button1() As System.Windows.Forms.Button
        Return _group1Button1
    End Function
    Friend _group1Button2 As System.Windows.Forms.Button
    Friend Function GetGroup1Button2() As System.Windows.Forms.Button
        Return _group1Button2
    End Function
    Friend _group1Column As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup1Column() As System.Windows.Forms.ColumnHeader
        Return _group1Column
    End Function
    Friend _group1Label As System.Windows.Forms.Label
    Friend Function GetGroup1Label() As System.Windows.Forms.Label
        Return _group1Label
    End Function
    Friend _group1List As System.Windows.Forms.ListView
    Friend Function GetGroup1List() As System.Windows.Forms.ListView
        Return _group1List
    End Function
    Friend _group1Panel As System.Windows.Forms.Panel
    Friend Function GetGroup1Panel() As System.Windows.Forms.Panel
        Return _group1Panel
    End Function
    Friend _group2Button1 As System.Windows.Forms.Button
    Friend Function GetGroup2Button1() As System.Windows.Forms.Button
        Return _group2Button1
    End Function
    Friend _group2Button2 As System.Windows.Forms.Button
    Friend Function GetGroup2Button2() As System.Windows.Forms.Button
        Return _group2Button2
    End Function
    Friend _group2Capture As objCaptura.Captura
    Friend Function GetGroup2Capture() As objCaptura.Captura
        Return _group2Capture
    End Function
    Friend _group2Label As System.Windows.Forms.Label
    Friend Function GetGroup2Label() As System.Windows.Forms.Label
        Return _group2Label
    End Function
    Friend _group2Panel As System.Windows.Forms.Panel
    Friend Function GetGroup2Panel() As System.Windows.Forms.Panel
        Return _group2Panel
    End Function
    Friend _group3Button1 As System.Windows.Forms.Button
    Friend Function GetGroup3Button1() As System.Windows.Forms.Button
        Return _group3Button1
    End Function
    Friend _group3Button2 As System.Windows.Forms.Button
    Friend Function GetGroup3Button2() As System.Windows.Forms.Button
        Return _group3Button2
    End Function
    Friend _group3Button3 As System.Windows.Forms.Button
    Friend Function GetGroup3Button3() As System.Windows.Forms.Button
        Return _group3Button3
    End Function
    Friend _group3Button4 As System.Windows.Forms.Button
    Friend Function GetGroup3Button4() As System.Windows.Forms.Button
        Return _group3Button4
    End Function
    Friend _group3Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup3Column1() As System.Windows.Forms.ColumnHeader
        Return _group3Column1
    End Function
    Friend _group3Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup3Column2() As System.Windows.Forms.ColumnHeader
        Return _group3Column2
    End Function
    Friend _group3Label As System.Windows.Forms.Label
    Friend Function GetGroup3Label() As System.Windows.Forms.Label
        Return _group3Label
    End Function
    Friend _group3List As System.Windows.Forms.ListView
    Friend Function GetGroup3List() As System.Windows.Forms.ListView
        Return _group3List
    End Function
    Friend _group3Panel As System.Windows.Forms.Panel
    Friend Function GetGroup3Panel() As System.Windows.Forms.Panel
        Return _group3Panel
    End Function
    Friend _group4Button1 As System.Windows.Forms.Button
    Friend Function GetGroup4Button1() As System.Windows.Forms.Button
        Return _group4Button1
    End Function
    Friend _group4Button2 As System.Windows.Forms.Button
    Friend Function GetGroup4Button2() As System.Windows.Forms.Button
        Return _group4Button2
    End Function
    Friend _group4Button3 As System.Windows.Forms.Button
    Friend Function GetGroup4Button3() As System.Windows.Forms.Button
        Return _group4Button3
    End Function
    Friend _group4Button4 As System.Windows.Forms.Button
    Friend Function GetGroup4Button4() As System.Windows.Forms.Button
        Return _group4Button4
    End Function
    Friend _group4Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup4Column1() As System.Windows.Forms.ColumnHeader
        Return _group4Column1
    End Function
    Friend _group4Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup4Column2() As System.Windows.Forms.ColumnHeader
        Return _group4Column2
    End Function
    Friend _group4Label As System.Windows.Forms.Label
    Friend Function GetGroup4Label() As System.Windows.Forms.Label
        Return _group4Label
    End Function
    Friend _group4List As System.Windows.Forms.ListView
    Friend Function GetGroup4List() As System.Windows.Forms.ListView
        Return _group4List
    End Function
    Friend _group4Panel As System.Windows.Forms.Panel
    Friend Function GetGroup4Panel() As System.Windows.Forms.Panel
        Return _group4Panel
    End Function
    Friend _group5Button1 As System.Windows.Forms.Button
    Friend Function GetGroup5Button1() As System.Windows.Forms.Button
        Return _group5Button1
    End Function
    Friend _group5Button2 As System.Windows.Forms.Button
    Friend Function GetGroup5Button2() As System.Windows.Forms.Button
        Return _group5Button2
    End Function
    Friend _group5Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup5Column1() As System.Windows.Forms.ColumnHeader
        Return _group5Column1
    End Function
    Friend _group5Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup5Column2() As System.Windows.Forms.ColumnHeader
        Return _group5Column2
    End Function
    Friend _group5Label As System.Windows.Forms.Label
    Friend Function GetGroup5Label() As System.Windows.Forms.Label
        Return _group5Label
    End Function
    Friend _group5List As System.Windows.Forms.ListView
    Friend Function GetGroup5List() As System.Windows.Forms.ListView
        Return _group5List
    End Function
    Friend _group5Panel As System.Windows.Forms.Panel
    Friend Function GetGroup5Panel() As System.Windows.Forms.Panel
        Return _group5Panel
    End Function
    Friend _group6Button1 As System.Windows.Forms.Button
    Friend Function GetGroup6Button1() As System.Windows.Forms.Button
        Return _group6Button1
    End Function
    Friend _group6Button2 As System.Windows.Forms.Button
    Friend Function GetGroup6Button2() As System.Windows.Forms.Button
        Return _group6Button2
    End Function
    Friend _group6Button3 As System.Windows.Forms.Button
    Friend Function GetGroup6Button3() As System.Windows.Forms.Button
        Return _group6Button3
    End Function
    Friend _group6Button4 As System.Windows.Forms.Button
    Friend Function GetGroup6Button4() As System.Windows.Forms.Button
        Return _group6Button4
    End Function
    Friend _group6Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup6Column1() As System.Windows.Forms.ColumnHeader
        Return _group6Column1
    End Function
    Friend _group6Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup6Column2() As System.Windows.Forms.ColumnHeader
        Return _group6Column2
    End Function
    Friend _group6Label As System.Windows.Forms.Label
    Friend Function GetGroup6Label() As System.Windows.Forms.Label
        Return _group6Label
    End Function
    Friend _group6List As System.Windows.Forms.ListView
    Friend Function GetGroup6List() As System.Windows.Forms.ListView
        Return _group6List
    End Function
    Friend _group6Panel As System.Windows.Forms.Panel
    Friend Function GetGroup6Panel() As System.Windows.Forms.Panel
        Return _group6Panel
    End Function
    Friend _group7Button1 As System.Windows.Forms.Button
    Friend Function GetGroup7Button1() As System.Windows.Forms.Button
        Return _group7Button1
    End Function
    Friend _group7Button2 As System.Windows.Forms.Button
    Friend Function GetGroup7Button2() As System.Windows.Forms.Button
        Return _group7Button2
    End Function
    Friend _group7Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup7Column1() As System.Windows.Forms.ColumnHeader
        Return _group7Column1
    End Function
    Friend _group7Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup7Column2() As System.Windows.Forms.ColumnHeader
        Return _group7Column2
    End Function
    Friend _group7Label As System.Windows.Forms.Label
    Friend Function GetGroup7Label() As System.Windows.Forms.Label
        Return _group7Label
    End Function
    Friend _group7List As System.Windows.Forms.ListView
    Friend Function GetGroup7List() As System.Windows.Forms.ListView
        Return _group7List
    End Function
    Friend _group7Panel As System.Windows.Forms.Panel
    Friend Function GetGroup7Panel() As System.Windows.Forms.Panel
        Return _group7Panel
    End Function
    Friend _group8Button1 As System.Windows.Forms.Button
    Friend Function GetGroup8Button1() As System.Windows.Forms.Button
        Return _group8Button1
    End Function
    Friend _group8Button2 As System.Windows.Forms.Button
    Friend Function GetGroup8Button2() As System.Windows.Forms.Button
        Return _group8Button2
    End Function
    Friend _group8Button3 As System.Windows.Forms.Button
    Friend Function GetGroup8Button3() As System.Windows.Forms.Button
        Return _group8Button3
    End Function
    Friend _group8Button4 As System.Windows.Forms.Button
    Friend Function GetGroup8Button4() As System.Windows.Forms.Button
        Return _group8Button4
    End Function
    Friend _group8Caption As System.Windows.Forms.Label
    Friend Function GetGroup8Caption() As System.Windows.Forms.Label
        Return _group8Caption
    End Function
    Friend _group8Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup8Column1() As System.Windows.Forms.ColumnHeader
        Return _group8Column1
    End Function
    Friend _group8Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup8Column2() As System.Windows.Forms.ColumnHeader
        Return _group8Column2
    End Function
    Friend _group8Label As System.Windows.Forms.Label
    Friend Function GetGroup8Label() As System.Windows.Forms.Label
        Return _group8Label
    End Function
    Friend _group8List As System.Windows.Forms.ListView
    Friend Function GetGroup8List() As System.Windows.Forms.ListView
        Return _group8List
    End Function
    Friend _group8Panel As System.Windows.Forms.Panel
    Friend Function GetGroup8Panel() As System.Windows.Forms.Panel
        Return _group8Panel
    End Function
    Friend _group8TextBox As System.Windows.Forms.TextBox
    Friend Function GetGroup8TextBox() As System.Windows.Forms.TextBox
        Return _group8TextBox
    End Function
    Friend _group9Button1 As System.Windows.Forms.Button
    Friend Function GetGroup9Button1() As System.Windows.Forms.Button
        Return _group9Button1
    End Function
    Friend _group9Button2 As System.Windows.Forms.Button
    Friend Function GetGroup9Button2() As System.Windows.Forms.Button
        Return _group9Button2
    End Function
    Friend _group9Button3 As System.Windows.Forms.Button
    Friend Function GetGroup9Button3() As System.Windows.Forms.Button
        Return _group9Button3
    End Function
    Friend _group9Button4 As System.Windows.Forms.Button
    Friend Function GetGroup9Button4() As System.Windows.Forms.Button
        Return _group9Button4
    End Function
    Friend _group9Column1 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup9Column1() As System.Windows.Forms.ColumnHeader
        Return _group9Column1
    End Function
    Friend _group9Column2 As System.Windows.Forms.ColumnHeader
    Friend Function GetGroup9Column2() As System.Windows.Forms.ColumnHeader
        Return _group9Column2
    End Function
    Friend _group9Label As System.Windows.Forms.Label
    Friend Function GetGroup9Label() As System.Windows.Forms.Label
        Return _group9Label
    End Function
    Friend _group9List As System.Windows.Forms.ListView
    Friend Function GetGroup9List() As System.Windows.Forms.ListView
        Return _group9List
    End Function
    Friend _group9Panel As System.Windows.Forms.Panel
    Friend Function GetGroup9Panel() As System.Windows.Forms.Panel
        Return _group9Panel
    End Function
    Friend _headerCheck1 As System.Windows.Forms.CheckBox
    Friend Function GetHeaderCheck1() As System.Windows.Forms.CheckBox
        Return _headerCheck1
    End Function
    Friend _headerCheck3 As System.Windows.Forms.CheckBox
    Friend Function GetHeaderCheck3() As System.Windows.Forms.CheckBox
        Return _headerCheck3
    End Function
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return _headerPanel
    End Function
    Friend _hintLabel As System.Windows.Forms.Label
    Friend Function GetHintLabel() As System.Windows.Forms.Label
        Return _hintLabel
    End Function
    Friend _hostPanel As System.Windows.Forms.Panel
    Friend Function GetHostPanel() As System.Windows.Forms.Panel
        Return _hostPanel
    End Function
    Friend _importButton As System.Windows.Forms.Button
    Friend Function GetImportButton() As System.Windows.Forms.Button
        Return _importButton
    End Function
    Friend _lastCapture As objCaptura.Captura
    Friend Function GetLastCapture() As objCaptura.Captura
        Return _lastCapture
    End Function
    Friend _leftPanel As System.Windows.Forms.Panel
    Friend Function GetLeftPanel() As System.Windows.Forms.Panel
        Return _leftPanel
    End Function
    Friend Function GetListPanel() As System.Windows.Forms.Panel
        Return _listPanel
    End Function
    Friend _messageLabel As System.Windows.Forms.Label
    Friend Function GetMessageLabel() As System.Windows.Forms.Label
        Return _messageLabel
    End Function
    Friend Function GetNameColumn() As System.Windows.Forms.ColumnHeader
        Return _nameColumn
    End Function
    Friend _nextButton As System.Windows.Forms.Button
    Friend Function GetNextButton() As System.Windows.Forms.Button
        Return _nextButton
    End Function
    Friend _outerPanel As System.Windows.Forms.Panel
    Friend Function GetOuterPanel() As System.Windows.Forms.Panel
        Return _outerPanel
    End Function
    Friend _pendingCapture As objCaptura.Captura
    Friend Function GetPendingCapture() As objCaptura.Captura
        Return _pendingCapture
    End Function
    Friend _previousButton As System.Windows.Forms.Button
    Friend Function GetPreviousButton() As System.Windows.Forms.Button
        Return _previousButton
    End Function
    Friend _primaryButton As System.Windows.Forms.Button
    Friend Function GetPrimaryButton() As System.Windows.Forms.Button
        Return _primaryButton
    End Function
    Friend Function GetPrintButton() As System.Windows.Forms.Button
        Return _printButton
    End Function
    Friend _recordGrid As System.Windows.Forms.DataGridView
    Friend Function GetRecordGrid() As System.Windows.Forms.DataGridView
        Return _recordGrid
    End Function
    Friend Function GetRefreshButton() As System.Windows.Forms.Button
        Return _refreshButton
    End Function
    Friend Function GetRemoveButton() As System.Windows.Forms.Button
        Return _removeButton
    End Function
    Friend _removeButton2 As System.Windows.Forms.Button
    Friend Function GetRemoveButton2() As System.Windows.Forms.Button
        Return _removeButton2
    End Function
    Friend _rightPanel As System.Windows.Forms.Panel
    Friend Function GetRightPanel() As System.Windows.Forms.Panel
        Return _rightPanel
    End Function
    Friend _saveButton As System.Windows.Forms.Button
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return _saveButton
    End Function
    Friend _scrollPanel As System.Windows.Forms.Panel
    Friend Function GetScrollPanel() As System.Windows.Forms.Panel
        Return _scrollPanel
    End Function
    Friend _searchButton As System.Windows.Forms.Button
    Friend Function GetSearchButton() As System.Windows.Forms.Button
        Return _searchButton
    End Function
    Friend Function GetSearchLabel() As System.Windows.Forms.Label
        Return _searchLabel
    End Function
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return _searchPanel
    End Function
    Friend _searchTextBox As System.Windows.Forms.TextBox
    Friend Function GetSearchTextBox() As System.Windows.Forms.TextBox
        Return _searchTextBox
    End Function
    Friend _secondCatalogLabel As System.Windows.Forms.Label
    Friend Function GetSecondCatalogLabel() As System.Windows.Forms.Label
        Return _secondCatalogLabel
    End Function
    Friend _secondCatalogPicker As DrataLor.ocxCatalogoFiscal
    Friend Function GetSecondCatalogPicker() As DrataLor.ocxCatalogoFiscal
        Return _secondCatalogPicker
    End Function
    Friend _secondaryButton As System.Windows.Forms.Button
    Friend Function GetSecondaryButton() As System.Windows.Forms.Button
        Return _secondaryButton
    End Function
    Friend _selectedCapture As objCaptura.Captura
    Friend Function GetSelectedCapture() As objCaptura.Captura
        Return _selectedCapture
    End Function
    Friend _showHiddenCheck As System.Windows.Forms.CheckBox
    Friend Function GetShowHiddenCheck() As System.Windows.Forms.CheckBox
        Return _showHiddenCheck
    End Function
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return _statusLabel
    End Function
    Friend _statusLabel2 As System.Windows.Forms.Label
    Friend Function GetStatusLabel2() As System.Windows.Forms.Label
        Return _statusLabel2
    End Function
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return _summaryPanel
    End Function
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return _titleLabel
    End Function
    Friend Function GetToolbarPanel() As System.Windows.Forms.Panel
        Return _toolbarPanel
    End Function
    Friend Function GetTopPanel() As System.Windows.Forms.Panel
        Return _topPanel
    End Function
    Friend _valueBox As System.Windows.Forms.TextBox
    Friend Function GetValueBox() As System.Windows.Forms.TextBox
        Return _valueBox
    End Function
    Friend _valueColumn As System.Windows.Forms.ColumnHeader
    Friend Function GetValueColumn() As System.Windows.Forms.ColumnHeader
        Return _valueColumn
    End Function
    Friend Sub SetActiveCapture(ByVal value As objCaptura.Captura)
        _activeCapture = value
    End Sub
    Friend Sub SetAddButton(ByVal value As System.Windows.Forms.Button)
        _addButton = value
    End Sub
    Friend Sub SetAutoSaveCheck(ByVal value As System.Windows.Forms.CheckBox)
        _autoSaveCheck = value
    End Sub
    Friend Sub SetBorderPanel(ByVal value As System.Windows.Forms.Panel)
        _borderPanel = value
    End Sub
    Friend Sub SetBottomPanel(ByVal value As System.Windows.Forms.Panel)
        _bottomPanel = value
    End Sub
    Friend Sub SetButtonPanel(ByVal value As System.Windows.Forms.Panel)
        _buttonPanel = value
    End Sub
    Friend Sub SetCancelButton(ByVal value As System.Windows.Forms.Button)
        _cancelButton = value
    End Sub
    Friend Sub SetCaptura(ByVal value As objCaptura.Captura)
        _captura = value
    End Sub
    Friend Sub SetCatalogLabel(ByVal value As System.Windows.Forms.Label)
        _catalogLabel = value
    End Sub
    Friend Sub SetCatalogPicker(ByVal value As DrataLor.ocxCatalogoFiscal)
        _catalogPicker = value
    End Sub
    Friend Sub SetConfirmCheck(ByVal value As System.Windows.Forms.CheckBox)
        _confirmCheck = value
    End Sub
    Friend Sub SetConfirmCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        _confirmCheckBox = value
    End Sub
    Friend Sub SetContentPanel(ByVal value As System.Windows.Forms.Panel)
        _contentPanel = value
    End Sub
    Friend Sub SetCountLabel(ByVal value As System.Windows.Forms.Label)
        _countLabel = value
    End Sub
    Friend Sub SetDateLabel(ByVal value As System.Windows.Forms.Label)
        _dateLabel = value
    End Sub
    Friend Sub SetDebugCheck(ByVal value As System.Windows.Forms.CheckBox)
        _debugCheck = value
    End Sub
    Friend Sub SetDetailLabel(ByVal value As System.Windows.Forms.Label)
        _detailLabel = value
    End Sub
    Friend Sub SetDetailPanel(ByVal value As System.Windows.Forms.Panel)
        _detailPanel = value
    End Sub
    Friend Sub SetDetailPanel2(ByVal value As System.Windows.Forms.Panel)
        _detailPanel2 = value
    End Sub
    Friend Sub SetDetailTextBox(ByVal value As System.Windows.Forms.TextBox)
        _detailTextBox = value
    End Sub
    Friend Sub SetEnabledCheck(ByVal value As System.Windows.Forms.CheckBox)
        _enabledCheck = value
    End Sub
    Friend Sub SetErrorLabel(ByVal value As System.Windows.Forms.Label)
        _errorLabel = value
    End Sub
    Friend Sub SetExportButton(ByVal value As System.Windows.Forms.Button)
        _exportButton = value
    End Sub
    Friend Sub SetFieldList(ByVal value As System.Windows.Forms.ListView)
        _fieldList = value
    End Sub
    Friend Sub SetFilterPanel(ByVal value As System.Windows.Forms.Panel)
        _filterPanel = value
    End Sub
    Friend Sub SetFilterTextBox(ByVal value As System.Windows.Forms.TextBox)
        _filterTextBox = value
    End Sub
    Friend Sub SetFirstLabel(ByVal value As System.Windows.Forms.Label)
        _firstLabel = value
    End Sub
    Friend Sub SetFirstPanel(ByVal value As System.Windows.Forms.Panel)
        _firstPanel = value
    End Sub
    Friend Sub SetFooterCheck1(ByVal value As System.Windows.Forms.CheckBox)
        _footerCheck1 = value
    End Sub
    Friend Sub SetFooterCheck2(ByVal value As System.Windows.Forms.CheckBox)
        _footerCheck2 = value
    End Sub
    Friend Sub SetFooterPanel(ByVal value As System.Windows.Forms.Panel)
        _footerPanel = value
    End Sub
    Friend Sub SetGroup10Button1(ByVal value As System.Windows.Forms.Button)
        _group10Button1 = value
    End Sub
    Friend Sub SetGroup10Button2(ByVal value As System.Windows.Forms.Button)
        _group10Button2 = value
    End Sub
    Friend Sub SetGroup10Button3(ByVal value As System.Windows.Forms.Button)
        _group10Button3 = value
    End Sub
    Friend Sub SetGroup10Button4(ByVal value As System.Windows.Forms.Button)
        _group10Button4 = value
    End Sub
    Friend Sub SetGroup10Caption(ByVal value As System.Windows.Forms.Label)
        _group10Caption = value
    End Sub
    Friend Sub SetGroup10Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group10Column1 = value
    End Sub
    Friend Sub SetGroup10Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group10Column2 = value
    End Sub
    Friend Sub SetGroup10Label(ByVal value As System.Windows.Forms.Label)
        _group10Label = value
    End Sub
    Friend Sub SetGroup10List(ByVal value As System.Windows.Forms.ListView)
        _group10List = value
    End Sub
    Friend Sub SetGroup10Panel(ByVal value As System.Windows.Forms.Panel)
        _group10Panel = value
    End Sub
    Friend Sub SetGroup10TextBox(ByVal value As System.Windows.Forms.TextBox)
        _group10TextBox = value
    End Sub
    Friend Sub SetGroup11Button1(ByVal value As System.Windows.Forms.Button)
        _group11Button1 = value
    End Sub
    Friend Sub SetGroup11Button2(ByVal value As System.Windows.Forms.Button)
        _group11Button2 = value
    End Sub
    Friend Sub SetGroup11Button3(ByVal value As System.Windows.Forms.Button)
        _group11Button3 = value
    End Sub
    Friend Sub SetGroup11Button4(ByVal value As System.Windows.Forms.Button)
        _group11Button4 = value
    End Sub
    Friend Sub SetGroup11Button5(ByVal value As System.Windows.Forms.Button)
        _group11Button5 = value
    End Sub
    Friend Sub SetGroup11Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group11Column1 = value
    End Sub
    Friend Sub SetGroup11Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group11Column2 = value
    End Sub
    Friend Sub SetGroup11Label(ByVal value As System.Windows.Forms.Label)
        _group11Label = value
    End Sub
    Friend Sub SetGroup11List(ByVal value As System.Windows.Forms.ListView)
        _group11List = value
    End Sub
    Friend Sub SetGroup11Panel(ByVal value As System.Windows.Forms.Panel)
        _group11Panel = value
    End Sub
    Friend Sub SetGroup12Button1(ByVal value As System.Windows.Forms.Button)
        _group12Button1 = value
    End Sub
    Friend Sub SetGroup12Button2(ByVal value As System.Windows.Forms.Button)
        _group12Button2 = value
    End Sub
    Friend Sub SetGroup12Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group12Column1 = value
    End Sub
    Friend Sub SetGroup12Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group12Column2 = value
    End Sub
    Friend Sub SetGroup12Label(ByVal value As System.Windows.Forms.Label)
        _group12Label = value
    End Sub
    Friend Sub SetGroup12List(ByVal value As System.Windows.Forms.ListView)
        _group12List = value
    End Sub
    Friend Sub SetGroup12Panel(ByVal value As System.Windows.Forms.Panel)
        _group12Panel = value
    End Sub
    Friend Sub SetGroup13Button1(ByVal value As System.Windows.Forms.Button)
        _group13Button1 = value
    End Sub
    Friend Sub SetGroup13Button2(ByVal value As System.Windows.Forms.Button)
        _group13Button2 = value
    End Sub
    Friend Sub SetGroup13Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group13Column1 = value
    End Sub
    Friend Sub SetGroup13Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group13Column2 = value
    End Sub
    Friend Sub SetGroup13Label(ByVal value As System.Windows.Forms.Label)
        _group13Label = value
    End Sub
    Friend Sub SetGroup13List(ByVal value As System.Windows.Forms.ListView)
        _group13List = value
    End Sub
    Friend Sub SetGroup13Panel(ByVal value As System.Windows.Forms.Panel)
        _group13Panel = value
    End Sub
    Friend Sub SetGroup14Button1(ByVal value As System.Windows.Forms.Button)
        _group14Button1 = value
    End Sub
    Friend Sub SetGroup14Button2(ByVal value As System.Windows.Forms.Button)
        _group14Button2 = value
    End Sub
    Friend Sub SetGroup14Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group14Column1 = value
    End Sub
    Friend Sub SetGroup14Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group14Column2 = value
    End Sub
    Friend Sub SetGroup14Label(ByVal value As System.Windows.Forms.Label)
        _group14Label = value
    End Sub
    Friend Sub SetGroup14List(ByVal value As System.Windows.Forms.ListView)
        _group14List = value
    End Sub
    Friend Sub SetGroup14Panel(ByVal value As System.Windows.Forms.Panel)
        _group14Panel = value
    End Sub
    Friend Sub SetGroup15Label(ByVal value As System.Windows.Forms.Label)
        _group15Label = value
    End Sub
    Friend Sub SetGroup15Panel(ByVal value As System.Windows.Forms.Panel)
        _group15Panel = value
    End Sub
    Friend Sub SetGroup16Button1(ByVal value As System.Windows.Forms.Button)
        _group16Button1 = value
    End Sub
    Friend Sub SetGroup16Button2(ByVal value As System.Windows.Forms.Button)
        _group16Button2 = value
    End Sub
    Friend Sub SetGroup16Button3(ByVal value As System.Windows.Forms.Button)
        _group16Button3 = value
    End Sub
    Friend Sub SetGroup16Button4(ByVal value As System.Windows.Forms.Button)
        _group16Button4 = value
    End Sub
    Friend Sub SetGroup16Label(ByVal value As System.Windows.Forms.Label)
        _group16Label = value
    End Sub
    Friend Sub SetGroup16Panel(ByVal value As System.Windows.Forms.Panel)
        _group16Panel = value
    End Sub
    Friend Sub SetGroup17Caption(ByVal value As System.Windows.Forms.Label)
        _group17Caption = value
    End Sub
    Friend Sub SetGroup17Column(ByVal value As System.Windows.Forms.ColumnHeader)
        _group17Column = value
    End Sub
    Friend Sub SetGroup17Label(ByVal value As System.Windows.Forms.Label)
        _group17Label = value
    End Sub
    Friend Sub SetGroup17List(ByVal value As System.Windows.Forms.ListView)
        _group17List = value
    End Sub
    Friend Sub SetGroup17Panel(ByVal value As System.Windows.Forms.Panel)
        _group17Panel = value
    End Sub
    Friend Sub SetGroup18Check(ByVal value As System.Windows.Forms.CheckBox)
        _group18Check = value
    End Sub
    Friend Sub SetGroup18Panel(ByVal value As System.Windows.Forms.Panel)
        _group18Panel = value
    End Sub
    Friend Sub SetGroup19Check(ByVal value As System.Windows.Forms.CheckBox)
        _group19Check = value
    End Sub
    Friend Sub SetGroup19Panel(ByVal value As System.Windows.Forms.Panel)
        _group19Panel = value
    End Sub
    Friend Sub SetGroup1Button1(ByVal value As System.Windows.Forms.Button)
        _group1Button1 = value
    End Sub
    Friend Sub SetGroup1Button2(ByVal value As System.Windows.Forms.Button)
        _group1Button2 = value
    End Sub
    Friend Sub SetGroup1Column(ByVal value As System.Windows.Forms.ColumnHeader)
        _group1Column = value
    End Sub
    Friend Sub SetGroup1Label(ByVal value As System.Windows.Forms.Label)
        _group1Label = value
    End Sub
    Friend Sub SetGroup1List(ByVal value As System.Windows.Forms.ListView)
        _group1List = value
    End Sub
    Friend Sub SetGroup1Panel(ByVal value As System.Windows.Forms.Panel)
        _group1Panel = value
    End Sub
    Friend Sub SetGroup2Button1(ByVal value As System.Windows.Forms.Button)
        _group2Button1 = value
    End Sub
    Friend Sub SetGroup2Button2(ByVal value As System.Windows.Forms.Button)
        _group2Button2 = value
    End Sub
    Friend Sub SetGroup2Capture(ByVal value As objCaptura.Captura)
        _group2Capture = value
    End Sub
    Friend Sub SetGroup2Label(ByVal value As System.Windows.Forms.Label)
        _group2Label = value
    End Sub
    Friend Sub SetGroup2Panel(ByVal value As System.Windows.Forms.Panel)
        _group2Panel = value
    End Sub
    Friend Sub SetGroup3Button1(ByVal value As System.Windows.Forms.Button)
        _group3Button1 = value
    End Sub
    Friend Sub SetGroup3Button2(ByVal value As System.Windows.Forms.Button)
        _group3Button2 = value
    End Sub
    Friend Sub SetGroup3Button3(ByVal value As System.Windows.Forms.Button)
        _group3Button3 = value
    End Sub
    Friend Sub SetGroup3Button4(ByVal value As System.Windows.Forms.Button)
        _group3Button4 = value
    End Sub
    Friend Sub SetGroup3Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group3Column1 = value
    End Sub
    Friend Sub SetGroup3Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group3Column2 = value
    End Sub
    Friend Sub SetGroup3Label(ByVal value As System.Windows.Forms.Label)
        _group3Label = value
    End Sub
    Friend Sub SetGroup3List(ByVal value As System.Windows.Forms.ListView)
        _group3List = value
    End Sub
    Friend Sub SetGroup3Panel(ByVal value As System.Windows.Forms.Panel)
        _group3Panel = value
    End Sub
    Friend Sub SetGroup4Button1(ByVal value As System.Windows.Forms.Button)
        _group4Button1 = value
    End Sub
    Friend Sub SetGroup4Button2(ByVal value As System.Windows.Forms.Button)
        _group4Button2 = value
    End Sub
    Friend Sub SetGroup4Button3(ByVal value As System.Windows.Forms.Button)
        _group4Button3 = value
    End Sub
    Friend Sub SetGroup4Button4(ByVal value As System.Windows.Forms.Button)
        _group4Button4 = value
    End Sub
    Friend Sub SetGroup4Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group4Column1 = value
    End Sub
    Friend Sub SetGroup4Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group4Column2 = value
    End Sub
    Friend Sub SetGroup4Label(ByVal value As System.Windows.Forms.Label)
        _group4Label = value
    End Sub
    Friend Sub SetGroup4List(ByVal value As System.Windows.Forms.ListView)
        _group4List = value
    End Sub
    Friend Sub SetGroup4Panel(ByVal value As System.Windows.Forms.Panel)
        _group4Panel = value
    End Sub
    Friend Sub SetGroup5Button1(ByVal value As System.Windows.Forms.Button)
        _group5Button1 = value
    End Sub
    Friend Sub SetGroup5Button2(ByVal value As System.Windows.Forms.Button)
        _group5Button2 = value
    End Sub
    Friend Sub SetGroup5Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group5Column1 = value
    End Sub
    Friend Sub SetGroup5Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group5Column2 = value
    End Sub
    Friend Sub SetGroup5Label(ByVal value As System.Windows.Forms.Label)
        _group5Label = value
    End Sub
    Friend Sub SetGroup5List(ByVal value As System.Windows.Forms.ListView)
        _group5List = value
    End Sub
    Friend Sub SetGroup5Panel(ByVal value As System.Windows.Forms.Panel)
        _group5Panel = value
    End Sub
    Friend Sub SetGroup6Button1(ByVal value As System.Windows.Forms.Button)
        _group6Button1 = value
    End Sub
    Friend Sub SetGroup6Button2(ByVal value As System.Windows.Forms.Button)
        _group6Button2 = value
    End Sub
    Friend Sub SetGroup6Button3(ByVal value As System.Windows.Forms.Button)
        _group6Button3 = value
    End Sub
    Friend Sub SetGroup6Button4(ByVal value As System.Windows.Forms.Button)
        _group6Button4 = value
    End Sub
    Friend Sub SetGroup6Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group6Column1 = value
    End Sub
    Friend Sub SetGroup6Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group6Column2 = value
    End Sub
    Friend Sub SetGroup6Label(ByVal value As System.Windows.Forms.Label)
        _group6Label = value
    End Sub
    Friend Sub SetGroup6List(ByVal value As System.Windows.Forms.ListView)
        _group6List = value
    End Sub
    Friend Sub SetGroup6Panel(ByVal value As System.Windows.Forms.Panel)
        _group6Panel = value
    End Sub
    Friend Sub SetGroup7Button1(ByVal value As System.Windows.Forms.Button)
        _group7Button1 = value
    End Sub
    Friend Sub SetGroup7Button2(ByVal value As System.Windows.Forms.Button)
        _group7Button2 = value
    End Sub
    Friend Sub SetGroup7Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group7Column1 = value
    End Sub
    Friend Sub SetGroup7Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group7Column2 = value
    End Sub
    Friend Sub SetGroup7Label(ByVal value As System.Windows.Forms.Label)
        _group7Label = value
    End Sub
    Friend Sub SetGroup7List(ByVal value As System.Windows.Forms.ListView)
        _group7List = value
    End Sub
    Friend Sub SetGroup7Panel(ByVal value As System.Windows.Forms.Panel)
        _group7Panel = value
    End Sub
    Friend Sub SetGroup8Button1(ByVal value As System.Windows.Forms.Button)
        _group8Button1 = value
    End Sub
    Friend Sub SetGroup8Button2(ByVal value As System.Windows.Forms.Button)
        _group8Button2 = value
    End Sub
    Friend Sub SetGroup8Button3(ByVal value As System.Windows.Forms.Button)
        _group8Button3 = value
    End Sub
    Friend Sub SetGroup8Button4(ByVal value As System.Windows.Forms.Button)
        _group8Button4 = value
    End Sub
    Friend Sub SetGroup8Caption(ByVal value As System.Windows.Forms.Label)
        _group8Caption = value
    End Sub
    Friend Sub SetGroup8Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group8Column1 = value
    End Sub
    Friend Sub SetGroup8Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group8Column2 = value
    End Sub
    Friend Sub SetGroup8Label(ByVal value As System.Windows.Forms.Label)
        _group8Label = value
    End Sub
    Friend Sub SetGroup8List(ByVal value As System.Windows.Forms.ListView)
        _group8List = value
    End Sub
    Friend Sub SetGroup8Panel(ByVal value As System.Windows.Forms.Panel)
        _group8Panel = value
    End Sub
    Friend Sub SetGroup8TextBox(ByVal value As System.Windows.Forms.TextBox)
        _group8TextBox = value
    End Sub
    Friend Sub SetGroup9Button1(ByVal value As System.Windows.Forms.Button)
        _group9Button1 = value
    End Sub
    Friend Sub SetGroup9Button2(ByVal value As System.Windows.Forms.Button)
        _group9Button2 = value
    End Sub
    Friend Sub SetGroup9Button3(ByVal value As System.Windows.Forms.Button)
        _group9Button3 = value
    End Sub
    Friend Sub SetGroup9Button4(ByVal value As System.Windows.Forms.Button)
        _group9Button4 = value
    End Sub
    Friend Sub SetGroup9Column1(ByVal value As System.Windows.Forms.ColumnHeader)
        _group9Column1 = value
    End Sub
    Friend Sub SetGroup9Column2(ByVal value As System.Windows.Forms.ColumnHeader)
        _group9Column2 = value
    End Sub
    Friend Sub SetGroup9Label(ByVal value As System.Windows.Forms.Label)
        _group9Label = value
    End Sub
    Friend Sub SetGroup9List(ByVal value As System.Windows.Forms.ListView)
        _group9List = value
    End Sub
    Friend Sub SetGroup9Panel(ByVal value As System.Windows.Forms.Panel)
        _group9Panel = value
    End Sub
    Friend Sub SetHeaderCheck1(ByVal value As System.Windows.Forms.CheckBox)
        _headerCheck1 = value
    End Sub
    Friend Sub SetHeaderCheck3(ByVal value As System.Windows.Forms.CheckBox)
        _headerCheck3 = value
    End Sub
    Friend Sub SetHeaderPanel(ByVal value As System.Windows.Forms.Panel)
        _headerPanel = value
    End Sub
    Friend Sub SetHintLabel(ByVal value As System.Windows.Forms.Label)
        _hintLabel = value
    End Sub
    Friend Sub SetHostPanel(ByVal value As System.Windows.Forms.Panel)
        _hostPanel = value
    End Sub
    Friend Sub SetImportButton(ByVal value As System.Windows.Forms.Button)
        _importButton = value
    End Sub
    Friend Sub SetLastCapture(ByVal value As objCaptura.Captura)
        _lastCapture = value
    End Sub
    Friend Sub SetLeftPanel(ByVal value As System.Windows.Forms.Panel)
        _leftPanel = value
    End Sub
    Friend Sub SetListPanel(ByVal value As System.Windows.Forms.Panel)
        _listPanel = value
    End Sub
    Friend Sub SetMessageLabel(ByVal value As System.Windows.Forms.Label)
        _messageLabel = value
    End Sub
    Friend Sub SetNameColumn(ByVal value As System.Windows.Forms.ColumnHeader)
        _nameColumn = value
    End Sub
    Friend Sub SetNextButton(ByVal value As System.Windows.Forms.Button)
        _nextButton = value
    End Sub
    Friend Sub SetOuterPanel(ByVal value As System.Windows.Forms.Panel)
        _outerPanel = value
    End Sub
    Friend Sub SetPendingCapture(ByVal value As objCaptura.Captura)
        _pendingCapture = value
    End Sub
    Friend Sub SetPreviousButton(ByVal value As System.Windows.Forms.Button)
        _previousButton = value
    End Sub
    Friend Sub SetPrimaryButton(ByVal value As System.Windows.Forms.Button)
        _primaryButton = value
    End Sub
    Friend Sub SetPrintButton(ByVal value As System.Windows.Forms.Button)
        _printButton = value
    End Sub
    Friend Sub SetRecordGrid(ByVal value As System.Windows.Forms.DataGridView)
        _recordGrid = value
    End Sub
    Friend Sub SetRefreshButton(ByVal value As System.Windows.Forms.Button)
        _refreshButton = value
    End Sub
    Friend Sub SetRemoveButton(ByVal value As System.Windows.Forms.Button)
        _removeButton = value
    End Sub
    Friend Sub SetRemoveButton2(ByVal value As System.Windows.Forms.Button)
        _removeButton2 = value
    End Sub
    Friend Sub SetRightPanel(ByVal value As System.Windows.Forms.Panel)
        _rightPanel = value
    End Sub
    Friend Sub SetSaveButton(ByVal value As System.Windows.Forms.Button)
        _saveButton = value
    End Sub
    Friend Sub SetScrollPanel(ByVal value As System.Windows.Forms.Panel)
        _scrollPanel = value
    End Sub
    Friend Sub SetSearchButton(ByVal value As System.Windows.Forms.Button)
        _searchButton = value
    End Sub
    Friend Sub SetSearchLabel(ByVal value As System.Windows.Forms.Label)
        _searchLabel = value
    End Sub
    Friend Sub SetSearchPanel(ByVal value As System.Windows.Forms.Panel)
        _searchPanel = value
    End Sub
    Friend Sub SetSearchTextBox(ByVal value As System.Windows.Forms.TextBox)
        _searchTextBox = value
    End Sub
    Friend Sub SetSecondCatalogLabel(ByVal value As System.Windows.Forms.Label)
        _secondCatalogLabel = value
    End Sub
    Friend Sub SetSecondCatalogPicker(ByVal value As DrataLor.ocxCatalogoFiscal)
        _secondCatalogPicker = value
    End Sub
    Friend Sub SetSecondaryButton(ByVal value As System.Windows.Forms.Button)
        _secondaryButton = value
    End Sub
    Friend Sub SetSelectedCapture(ByVal value As objCaptura.Captura)
        _selectedCapture = value
    End Sub
    Friend Sub SetShowHiddenCheck(ByVal value As System.Windows.Forms.CheckBox)
        _showHiddenCheck = value
    End Sub
    Friend Sub SetStatusLabel(ByVal value As System.Windows.Forms.Label)
        _statusLabel = value
    End Sub
    Friend Sub SetStatusLabel2(ByVal value As System.Windows.Forms.Label)
        _statusLabel2 = value
    End Sub
    Friend Sub SetSummaryPanel(ByVal value As System.Windows.Forms.Panel)
        _summaryPanel = value
    End Sub
    Friend Sub SetTitleLabel(ByVal value As System.Windows.Forms.Label)
        _titleLabel = value
    End Sub
    Friend Sub SetToolbarPanel(ByVal value As System.Windows.Forms.Panel)
        _toolbarPanel = value
    End Sub
    Friend Sub SetTopPanel(ByVal value As System.Windows.Forms.Panel)
        _topPanel = value
    End Sub
    Friend Sub SetValueBox(ByVal value As System.Windows.Forms.TextBox)
        _valueBox = value
    End Sub
    Friend Sub SetValueColumn(ByVal value As System.Windows.Forms.ColumnHeader)
        _valueColumn = value
    End Sub
    ' Where no control of the designer stands behind an accessor, it holds a control of the type its callers use.
    Friend Function GetAcceptCheckBox() As System.Windows.Forms.CheckBox
        Return _confirmCheckBox
    End Function
    Friend Function GetAccountBox() As System.Windows.Forms.TextBox
        Return _searchTextBox
    End Function
    Friend Function GetActiveCheck() As System.Windows.Forms.CheckBox
        Return _group19Check
    End Function
    Friend _activityList As New System.Windows.Forms.ListView
    Friend Function GetActivityList() As System.Windows.Forms.ListView
        Return _activityList
    End Function
    Friend _activityPanel As New System.Windows.Forms.Panel
    Friend Function GetActivityPanel() As System.Windows.Forms.Panel
        Return _activityPanel
    End Function
    Friend Function GetApprovalCapture() As System.Windows.Forms.ListView
        Return _group7List
    End Function
    Friend _assignmentPanel As New System.Windows.Forms.Panel
    Friend Function GetAssignmentPanel() As System.Windows.Forms.Panel
        Return _assignmentPanel
    End Function
    Friend _auditPanel As New System.Windows.Forms.Panel
    Friend Function GetAuditPanel() As System.Windows.Forms.Panel
        Return _auditPanel
    End Function
    Friend _benefitList As New System.Windows.Forms.ListView
    Friend Function GetBenefitList() As System.Windows.Forms.ListView
        Return _benefitList
    End Function
    Friend Function GetBranchBox() As System.Windows.Forms.TextBox
        Return _filterTextBox
    End Function
    Friend Function GetCatalogItem1() As System.Windows.Forms.Button
        Return _group16Button2
    End Function
    Friend Function GetCatalogItem10() As System.Windows.Forms.Button
        Return _group11Button5
    End Function
    Friend Function GetCatalogItem11() As System.Windows.Forms.Button
        Return _group11Button4
    End Function
    Friend Function GetCatalogItem12() As System.Windows.Forms.Button
        Return _group7Button1
    End Function
    Friend Function GetCatalogItem13() As System.Windows.Forms.Button
        Return _group6Button2
    End Function
    Friend Function GetCatalogItem14() As System.Windows.Forms.Button
        Return _group3Button4
    End Function
    Friend Function GetCatalogItem15() As System.Windows.Forms.Button
        Return _group5Button1
    End Function
    Friend Function GetCatalogItem16() As System.Windows.Forms.Button
        Return _group14Button2
    End Function
    Friend Function GetCatalogItem17() As System.Windows.Forms.Button
        Return _previousButton
    End Function
    Friend Function GetCatalogItem2() As System.Windows.Forms.Button
        Return _group8Button4
    End Function
    Friend Function GetCatalogItem3() As System.Windows.Forms.Button
        Return _group2Button2
    End Function
    Friend Function GetCatalogItem4() As System.Windows.Forms.Button
        Return _group1Button2
    End Function
    Friend Function GetCatalogItem5() As System.Windows.Forms.Button
        Return _group10Button4
    End Function
    Friend Function GetCatalogItem6() As System.Windows.Forms.Button
        Return _group9Button4
    End Function
    Friend Function GetCatalogItem7() As System.Windows.Forms.Button
        Return _group4Button4
    End Function
    Friend Function GetCatalogItem8() As System.Windows.Forms.Button
        Return _group13Button2
    End Function
    Friend Function GetCatalogItem9() As System.Windows.Forms.Button
        Return _group12Button2
    End Function
    Friend Function GetCatalogPanel() As System.Windows.Forms.Panel
        Return _listPanel
    End Function
    Friend _checkPanel As New System.Windows.Forms.Panel
    Friend Function GetCheckPanel() As System.Windows.Forms.Panel
        Return _checkPanel
    End Function
    Friend Function GetClosingCapture() As System.Windows.Forms.ListView
        Return _group6List
    End Function
    Friend _conceptList As New System.Windows.Forms.ListView
    Friend Function GetConceptList() As System.Windows.Forms.ListView
        Return _conceptList
    End Function
    Friend _conceptsPanel As New System.Windows.Forms.Panel
    Friend Function GetConceptsPanel() As System.Windows.Forms.Panel
        Return _conceptsPanel
    End Function
    Friend Function GetConfigItem1() As System.Windows.Forms.Button
        Return _group16Button4
    End Function
    Friend Function GetConfigItem2() As System.Windows.Forms.Button
        Return _group8Button2
    End Function
    Friend Function GetConfigItem3() As System.Windows.Forms.Button
        Return _group10Button2
    End Function
    Friend Function GetConfigItem4() As System.Windows.Forms.Button
        Return _group9Button2
    End Function
    Friend Function GetConfigItem5() As System.Windows.Forms.Button
        Return _group4Button2
    End Function
    Friend Function GetConfigItem6() As System.Windows.Forms.Button
        Return _group11Button3
    End Function
    Friend Function GetConfigItem7() As System.Windows.Forms.Button
        Return _group6Button4
    End Function
    Friend Function GetConfigItem8() As System.Windows.Forms.Button
        Return _group3Button2
    End Function
    Friend Function GetConfigItem9() As System.Windows.Forms.Button
        Return _cancelButton
    End Function
    Friend _contributionList As New System.Windows.Forms.ListView
    Friend Function GetContributionList() As System.Windows.Forms.ListView
        Return _contributionList
    End Function
    Friend _deductionList As New System.Windows.Forms.ListView
    Friend Function GetDeductionList() As System.Windows.Forms.ListView
        Return _deductionList
    End Function
    Friend Function GetDependentCheck() As System.Windows.Forms.CheckBox
        Return _headerCheck1
    End Function
    Friend _directPanel As New System.Windows.Forms.Panel
    Friend Function GetDirectPanel() As System.Windows.Forms.Panel
        Return _directPanel
    End Function
    Friend Function GetDocumentCapture() As System.Windows.Forms.ListView
        Return _group1List
    End Function
    Friend Function GetDocumentList() As System.Windows.Forms.ListView
        Return _group1List
    End Function
    Friend Function GetDocumentsPanel() As System.Windows.Forms.Panel
        Return _group1Panel
    End Function
    Friend _effectList As New System.Windows.Forms.ListView
    Friend Function GetEffectList() As System.Windows.Forms.ListView
        Return _effectList
    End Function
    Friend _effectsPanel As New System.Windows.Forms.Panel
    Friend Function GetEffectsPanel() As System.Windows.Forms.Panel
        Return _effectsPanel
    End Function
    Friend Function GetEmployeeList() As System.Windows.Forms.ListView
        Return _group11List
    End Function
    Friend Function GetExternalPanel() As System.Windows.Forms.Panel
        Return _group19Panel
    End Function
    Friend Function GetExtraList() As System.Windows.Forms.ListView
        Return _group11List
    End Function
    Friend Function GetFileCapture() As System.Windows.Forms.ListView
        Return _team2RetreatList
    End Function
    Friend _fileList As New System.Windows.Forms.ListView
    Friend Function GetFileList() As System.Windows.Forms.ListView
        Return _fileList
    End Function
    Friend Function GetFirstDurationField() As System.Windows.Forms.TextBox
        Return _filterTextBox
    End Function
    Friend _functionList As New System.Windows.Forms.ListView
    Friend Function GetFunctionList() As System.Windows.Forms.ListView
        Return _functionList
    End Function
    Friend Function GetGeneralPanel() As System.Windows.Forms.Panel
        Return _hostPanel
    End Function
    Friend Function GetHoursCapture() As objCaptura.Captura
        Return _group2Capture
    End Function
    Friend Function GetIncomingCapture() As System.Windows.Forms.ListView
        Return _group12List
    End Function
    Friend Function GetInvoiceCheck() As System.Windows.Forms.CheckBox
        Return _group19Check
    End Function
    Friend Function GetLabelCapture() As System.Windows.Forms.ListView
        Return _group10List
    End Function
    Friend Function GetMainCapture() As objCaptura.Captura
        Return _group2Capture
    End Function
    Friend Function GetMarkCapture() As System.Windows.Forms.ListView
        Return _group9List
    End Function
    Friend Function GetNoteCapture() As System.Windows.Forms.ListView
        Return _group4List
    End Function
    Friend Function GetNotesPanel() As System.Windows.Forms.Panel
        Return _group4Panel
    End Function
    Friend Function GetOperationItem1() As System.Windows.Forms.Button
        Return _group16Button3
    End Function
    Friend Function GetOperationItem2() As System.Windows.Forms.Button
        Return _group8Button1
    End Function
    Friend Function GetOperationItem3() As System.Windows.Forms.Button
        Return _group10Button1
    End Function
    Friend Function GetOperationItem4() As System.Windows.Forms.Button
        Return _group9Button1
    End Function
    Friend Function GetOperationItem5() As System.Windows.Forms.Button
        Return _group4Button1
    End Function
    Friend Function GetOperationItem6() As System.Windows.Forms.Button
        Return _group11Button1
    End Function
    Friend Function GetOperationItem7() As System.Windows.Forms.Button
        Return _group6Button1
    End Function
    Friend Function GetOperationItem8() As System.Windows.Forms.Button
        Return _group3Button1
    End Function
    Friend Function GetOptionCheck() As System.Windows.Forms.CheckBox
        Return _group19Check
    End Function
    Friend Function GetOptionsPanel() As System.Windows.Forms.Panel
        Return _group15Panel
    End Function
    Friend Function GetOrderList() As System.Windows.Forms.ListView
        Return _group11List
    End Function
    Friend Function GetOutgoingCapture() As System.Windows.Forms.ListView
        Return _group13List
    End Function
    Friend _perceptionList As New System.Windows.Forms.ListView
    Friend Function GetPerceptionList() As System.Windows.Forms.ListView
        Return _perceptionList
    End Function
    Friend Function GetPeriodPanel() As System.Windows.Forms.Panel
        Return _group16Panel
    End Function
    Friend Function GetPersonnelBox() As System.Windows.Forms.TextBox
        Return _searchTextBox
    End Function
    Friend _personnelPanel As New System.Windows.Forms.Panel
    Friend Function GetPersonnelPanel() As System.Windows.Forms.Panel
        Return _personnelPanel
    End Function
    Friend Function GetPhaseCapture() As objCaptura.Captura
        Return _group2Capture
    End Function
    Friend _positionPanel As New System.Windows.Forms.Panel
    Friend Function GetPositionPanel() As System.Windows.Forms.Panel
        Return _positionPanel
    End Function
    Friend Function GetProductItem1() As System.Windows.Forms.Button
        Return _group16Button1
    End Function
    Friend Function GetProductItem10() As System.Windows.Forms.Button
        Return _group11Button2
    End Function
    Friend Function GetProductItem11() As System.Windows.Forms.Button
        Return _group7Button2
    End Function
    Friend Function GetProductItem12() As System.Windows.Forms.Button
        Return _group6Button3
    End Function
    Friend Function GetProductItem13() As System.Windows.Forms.Button
        Return _group3Button3
    End Function
    Friend Function GetProductItem14() As System.Windows.Forms.Button
        Return _group5Button2
    End Function
    Friend Function GetProductItem15() As System.Windows.Forms.Button
        Return _group14Button1
    End Function
    Friend Function GetProductItem2() As System.Windows.Forms.Button
        Return _group8Button3
    End Function
    Friend Function GetProductItem3() As System.Windows.Forms.Button
        Return _group2Button1
    End Function
    Friend Function GetProductItem4() As System.Windows.Forms.Button
        Return _group1Button1
    End Function
    Friend Function GetProductItem5() As System.Windows.Forms.Button
        Return _group10Button3
    End Function
    Friend Function GetProductItem6() As System.Windows.Forms.Button
        Return _group9Button3
    End Function
    Friend Function GetProductItem7() As System.Windows.Forms.Button
        Return _group4Button3
    End Function
    Friend Function GetProductItem8() As System.Windows.Forms.Button
        Return _group13Button1
    End Function
    Friend Function GetProductItem9() As System.Windows.Forms.Button
        Return _group12Button1
    End Function
    Friend Function GetQueryList() As System.Windows.Forms.ListView
        Return _group11List
    End Function
    Friend Function GetRelaysList() As System.Windows.Forms.ListView
        Return _group12List
    End Function
    Friend Function GetReviewCapture() As System.Windows.Forms.ListView
        Return _group3List
    End Function
    Friend _salesTypeItem As New System.Windows.Forms.Panel
    Friend Function GetSalesTypeItem() As System.Windows.Forms.Panel
        Return _salesTypeItem
    End Function
    Friend Function GetScheduleBox() As System.Windows.Forms.TextBox
        Return _filterTextBox
    End Function
    Friend Function GetSecondDurationField() As System.Windows.Forms.TextBox
        Return _searchTextBox
    End Function
    Friend Function GetSection16List() As System.Windows.Forms.ListView
        Return _functionList
    End Function
    Friend Function GetSection17List() As System.Windows.Forms.ListView
        Return _conceptList
    End Function
    Friend Function GetSection20List() As System.Windows.Forms.ListView
        Return _perceptionList
    End Function
    Friend Function GetSection21List() As System.Windows.Forms.ListView
        Return _benefitList
    End Function
    Friend Function GetSection22List() As System.Windows.Forms.ListView
        Return _contributionList
    End Function
    Friend Function GetSection23List() As System.Windows.Forms.ListView
        Return _deductionList
    End Function
    Friend Function GetSection25List() As System.Windows.Forms.ListView
        Return _group1List
    End Function
    Friend Function GetSection26List() As System.Windows.Forms.ListView
        Return _fileList
    End Function
    Friend Function GetSection27List() As System.Windows.Forms.ListView
        Return _effectList
    End Function
    Friend Function GetSection29List() As System.Windows.Forms.ListView
        Return _templateList
    End Function
    Friend Function GetSection35List() As System.Windows.Forms.ListView
        Return _settingList
    End Function
    Friend Function GetSection5List() As System.Windows.Forms.ListView
        Return _activityList
    End Function
    Friend Function GetSeriesBox() As System.Windows.Forms.TextBox
        Return _detailTextBox
    End Function
    Friend _settingList As New System.Windows.Forms.ListView
    Friend Function GetSettingList() As System.Windows.Forms.ListView
        Return _settingList
    End Function
    Friend Function GetSettingsPanel() As System.Windows.Forms.Panel
        Return _group17Panel
    End Function
    Friend Function GetSubDependentCheck() As System.Windows.Forms.CheckBox
        Return _headerCheck3
    End Function
    Friend Function GetTagCapture() As System.Windows.Forms.ListView
        Return _group8List
    End Function
    Friend Function GetTagListCapture() As System.Windows.Forms.ListView
        Return _team2ProgressionList
    End Function
    Friend Function GetTeam1DisciplineList() As System.Windows.Forms.ListView
        Return _group7List
    End Function
    Friend Function GetTeam1MainSitesList() As System.Windows.Forms.ListView
        Return _group10List
    End Function
    Friend Function GetTeam1PossessionList() As System.Windows.Forms.ListView
        Return _group6List
    End Function
    Friend Function GetTeam1ProgressionList() As System.Windows.Forms.ListView
        Return _group4List
    End Function
    Friend Function GetTeam1RetreatList() As System.Windows.Forms.ListView
        Return _group13List
    End Function
    Friend Function GetTeam1SitesList() As System.Windows.Forms.ListView
        Return _group8List
    End Function
    Friend Function GetTeam1SupportList() As System.Windows.Forms.ListView
        Return _group9List
    End Function
    Friend _team2ProgressionList As New System.Windows.Forms.ListView
    Friend Function GetTeam2ProgressionList() As System.Windows.Forms.ListView
        Return _team2ProgressionList
    End Function
    Friend _team2RetreatList As New System.Windows.Forms.ListView
    Friend Function GetTeam2RetreatList() As System.Windows.Forms.ListView
        Return _team2RetreatList
    End Function
    Friend Function GetTeam2SitesCapture() As objCaptura.Captura
        Return _group2Capture
    End Function
    Friend Function GetTeam2SitesList() As System.Windows.Forms.ListView
        Return _group1List
    End Function
    Friend Function GetTeam2SupportList() As System.Windows.Forms.ListView
        Return _group3List
    End Function
    Friend _templateList As New System.Windows.Forms.ListView
    Friend Function GetTemplateList() As System.Windows.Forms.ListView
        Return _templateList
    End Function
    Friend _titleItem As New System.Windows.Forms.ToolStripButton
    Friend Function GetTitleItem() As System.Windows.Forms.ToolStripButton
        Return _titleItem
    End Function
    Friend _totalsPanel As New System.Windows.Forms.Panel
    Friend Function GetTotalsPanel() As System.Windows.Forms.Panel
        Return _totalsPanel
    End Function
    Friend _validationPanel As New System.Windows.Forms.Panel
    Friend Function GetValidationPanel() As System.Windows.Forms.Panel
        Return _validationPanel
    End Function
    Friend _verificationPanel As New System.Windows.Forms.Panel
    Friend Function GetVerificationPanel() As System.Windows.Forms.Panel
        Return _verificationPanel
    End Function
    Friend Function GetRequiredFields() As System.Windows.Forms.ListView
        Return _group17List
    End Function
    Friend vhElement As New System.Windows.Forms.Control
End Class
