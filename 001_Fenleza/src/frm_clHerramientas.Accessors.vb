' Control fields of frm_clHerramientas that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_clHerramientas
    Friend Function GetActionButton() As System.Windows.Forms.Button
        Return btnBDOrigen
    End Function
    Friend Function GetAllItemsRadioButton() As System.Windows.Forms.RadioButton
        Return SecondRadioButton
    End Function
    Friend Function GetAreaButton() As System.Windows.Forms.Button
        Return btnInactivarAuditoria
    End Function
    Friend Function GetAssigneeListView() As System.Windows.Forms.ListView
        Return lvArchivosImportar
    End Function
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend Function GetButtonPanel() As System.Windows.Forms.Panel
        Return ButtonPanel
    End Function
    Friend Function GetCaptureControl() As objCaptura.Captura
        Return CaptureControl
    End Function
    Friend Function GetCaptureMappingGrid() As System.Windows.Forms.DataGridView
        Return DetailGrid
    End Function
    Friend Function GetCaptureTypeList() As System.Windows.Forms.ListView
        Return lvBasesDepurar
    End Function
    Friend Function GetCheckedReportsListView() As System.Windows.Forms.ListView
        Return ResultListView
    End Function
    Friend WithEvents ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend Function GetCommentTextBox() As System.Windows.Forms.TextBox
        Return SecondTextBox
    End Function
    Friend Function GetContactsPanel() As System.Windows.Forms.Panel
        Return pnDepuraciones
    End Function
    Friend Function GetContentManagerPanel() As System.Windows.Forms.Panel
        Return pnEstadoMigracion
    End Function
    Friend Function GetCreatePendingCheck() As System.Windows.Forms.CheckBox
        Return EnabledCheck
    End Function
    Friend WithEvents DataCaptionLabel As New System.Windows.Forms.Label
    Friend Function GetDataCaptionLabel() As System.Windows.Forms.Label
        Return DataCaptionLabel
    End Function
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend Function GetDataGrid() As System.Windows.Forms.DataGridView
        Return DataGrid
    End Function
    Friend Function GetDatesPanel() As System.Windows.Forms.Panel
        Return pnEstadoBDPrincipal
    End Function
    Friend Function GetDescriptionBox() As System.Windows.Forms.TextBox
        Return SecondTextBox
    End Function
    Friend Function GetDraftRadioButton() As System.Windows.Forms.CheckBox
        Return EnabledCheck
    End Function
    Friend WithEvents EighthLabel As System.Windows.Forms.Label
    Friend WithEvents EighthRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetEighthRadioButton() As System.Windows.Forms.RadioButton
        Return EighthRadioButton
    End Function
    Friend WithEvents EleventhLabel As System.Windows.Forms.Label
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetEndDatePicker() As System.Windows.Forms.DateTimePicker
        Return EndDatePicker
    End Function
    Friend WithEvents EntityCodeTextBox As New System.Windows.Forms.TextBox
    Friend Function GetEntityCodeTextBox() As System.Windows.Forms.TextBox
        Return EntityCodeTextBox
    End Function
    Friend Function GetEntryDatePicker() As System.Windows.Forms.DateTimePicker
        Return dtpFechaImportacion
    End Function
    Friend Function GetEntryExtraFieldsList() As System.Windows.Forms.Button
        Return btnBDOrigen
    End Function
    Friend Function GetExitContentManager() As System.Windows.Forms.Button
        Return btnCapturaDestino
    End Function
    Friend Function GetExitHourSelector() As DrataLor.ocxSeleccionarHora
        Return PrimaryHourSelector
    End Function
    Friend Function GetExitManufactureControl() As System.Windows.Forms.Button
        Return pnEliminarBD
    End Function
    Friend Function GetExitPanel() As System.Windows.Forms.Panel
        Return pnCapturas
    End Function
    Friend Function GetExitSmsRadioButton() As System.Windows.Forms.RadioButton
        Return FourthRadioButton
    End Function
    Friend WithEvents ExtraFieldsGroup As New System.Windows.Forms.GroupBox
    Friend Function GetExtraFieldsGroup() As System.Windows.Forms.GroupBox
        Return ExtraFieldsGroup
    End Function
    Friend WithEvents FifthDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetFifthDatePicker() As System.Windows.Forms.DateTimePicker
        Return FifthDatePicker
    End Function
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents FifthRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetFifthRadioButton() As System.Windows.Forms.RadioButton
        Return FifthRadioButton
    End Function
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend Function GetFirstButton() As System.Windows.Forms.Button
        Return FirstButton
    End Function
    Friend Function GetFirstDatePicker() As System.Windows.Forms.DateTimePicker
        Return dtpFechaImportacion
    End Function
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents FirstPanel As System.Windows.Forms.Panel
    Friend Function GetFirstPanel() As System.Windows.Forms.Panel
        Return FirstPanel
    End Function
    Friend WithEvents FirstRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetFirstRadioButton() As System.Windows.Forms.RadioButton
        Return FirstRadioButton
    End Function
    Friend Function GetFlowButton() As System.Windows.Forms.Button
        Return btnExportarCodigosPostales
    End Function
    Friend WithEvents FourthDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetFourthDatePicker() As System.Windows.Forms.DateTimePicker
        Return FourthDatePicker
    End Function
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents FourthPanel As System.Windows.Forms.Panel
    Friend Function GetFourthPanel() As System.Windows.Forms.Panel
        Return FourthPanel
    End Function
    Friend WithEvents FourthRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetGroupContentGrid() As System.Windows.Forms.DataGridView
        Return DetailGrid
    End Function
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend Function GetInputTextBox() As System.Windows.Forms.TextBox
        Return InputTextBox
    End Function
    Friend Function GetInventoryButton() As System.Windows.Forms.Button
        Return btnCapturaDestino
    End Function
    Friend Function GetInventoryFileControl() As System.Windows.Forms.Button
        Return btnCapturaExportar
    End Function
    Friend WithEvents ItemListBox As System.Windows.Forms.ListBox
    Friend Function GetItemListBox() As System.Windows.Forms.ListBox
        Return ItemListBox
    End Function
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ListCountLabel As New System.Windows.Forms.Label
    Friend Function GetListCountLabel() As System.Windows.Forms.Label
        Return ListCountLabel
    End Function
    Friend Function GetLogButton() As System.Windows.Forms.Button
        Return btnExportarCodigosPostales
    End Function
    Friend Function GetLogTypeButton() As System.Windows.Forms.Button
        Return btnBDOrigen
    End Function
    Friend Function GetMainContentPanel() As System.Windows.Forms.Button
        Return btnExportarCodigosPostales
    End Function
    Friend Function GetManualDateRadioButton() As System.Windows.Forms.CheckBox
        Return cbNoImportarEliminados
    End Function
    Friend WithEvents NinthLabel As System.Windows.Forms.Label
    Friend WithEvents NinthRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetNinthRadioButton() As System.Windows.Forms.RadioButton
        Return NinthRadioButton
    End Function
    Friend Function GetNoDelayRadioButton() As System.Windows.Forms.CheckBox
        Return cbNoImportarEliminados
    End Function
    Friend Function GetNotificationsGroup() As System.Windows.Forms.Label
        Return lblConsultaSIP
    End Function
    Friend Function GetNotifyList() As System.Windows.Forms.ListView
        Return lvBasesDepurar
    End Function
    Friend Function GetNotifyObjectButton() As System.Windows.Forms.Button
        Return pnEliminarBD
    End Function
    Friend Function GetNotifyWorkflowButton() As System.Windows.Forms.Button
        Return btnExportarCodigosPostales
    End Function
    Friend Function GetObjectButton() As System.Windows.Forms.Button
        Return btnCapturaExportar
    End Function
    Friend Function GetObjectWorkflowButton() As System.Windows.Forms.Button
        Return btnCapturaDestino
    End Function
    Friend WithEvents OptionsCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetOptionsCheckBox() As System.Windows.Forms.CheckBox
        Return OptionsCheckBox
    End Function
    Friend Function GetOptionsPanel() As System.Windows.Forms.Panel
        Return OptionsPanel
    End Function
    Friend Function GetPageSizeControl() As System.Windows.Forms.Button
        Return pnEliminarBD
    End Function
    Friend Function GetPendingProcessCombo() As System.Windows.Forms.Button
        Return btnInactivarAuditoria
    End Function
    Friend Function GetPreparedByButton() As System.Windows.Forms.Button
        Return btnBDOrigen
    End Function
    Friend Function GetPrimaryGrid() As System.Windows.Forms.DataGridView
        Return PrimaryGrid
    End Function
    Friend WithEvents PrimaryHourSelector As DrataLor.ocxSeleccionarHora
    Friend Function GetPrimaryHourSelector() As DrataLor.ocxSeleccionarHora
        Return PrimaryHourSelector
    End Function
    Friend Function GetProtectionListView() As System.Windows.Forms.ListView
        Return ResultListView
    End Function
    Friend Function GetRadioDaily() As System.Windows.Forms.RadioButton
        Return RadioDaily
    End Function
    Friend Function GetRadioMonthly() As System.Windows.Forms.RadioButton
        Return RadioMonthly
    End Function
    Friend Function GetRadioNone() As System.Windows.Forms.RadioButton
        Return RadioNone
    End Function
    Friend Function GetRadioWeekly() As System.Windows.Forms.RadioButton
        Return RadioWeekly
    End Function
    Friend Function GetReceptionContentManager() As System.Windows.Forms.Button
        Return Button1
    End Function
    Friend Function GetReceptionExpiryControl() As System.Windows.Forms.Button
        Return btnInactivarAuditoria
    End Function
    Friend Function GetReceptionManufactureControl() As System.Windows.Forms.Button
        Return btnCapturaExportar
    End Function
    Friend Function GetReceptionPanel() As System.Windows.Forms.Panel
        Return pnImportaciones
    End Function
    Friend Function GetReceptionReferencesLabel() As System.Windows.Forms.Label
        Return lblTablasBorradas
    End Function
    Friend Function GetRecipientsList() As System.Windows.Forms.ListView
        Return lvArchivosImportar
    End Function
    Friend Function GetRecordToolStrip() As System.Windows.Forms.ToolStrip
        Return tsBarra
    End Function
    Friend Function GetReportListView() As System.Windows.Forms.ListView
        Return lvArchivosImportar
    End Function
    Friend WithEvents ResultListView As System.Windows.Forms.ListView
    Friend Function GetReviewTypeButton() As System.Windows.Forms.Button
        Return btnInactivarAuditoria
    End Function
    Friend Function GetReviewWorkflowButton() As System.Windows.Forms.Button
        Return Button1
    End Function
    Friend Function GetScheduleTimeControl() As DrataLor.ocxSeleccionarHora
        Return PrimaryHourSelector
    End Function
    Friend Function GetSecondAssigneeListView() As System.Windows.Forms.ListView
        Return lvBasesDepurar
    End Function
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend Function GetSecondButton() As System.Windows.Forms.Button
        Return SecondButton
    End Function
    Friend WithEvents SecondDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetSecondDatePicker() As System.Windows.Forms.DateTimePicker
        Return SecondDatePicker
    End Function
    Friend Function GetSecondFlowButton() As System.Windows.Forms.Button
        Return Button1
    End Function
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetSecondStepButton() As System.Windows.Forms.Button
        Return btnInactivarAuditoria
    End Function
    Friend WithEvents SecondTextBox As System.Windows.Forms.TextBox
    Friend Function GetSecondTextBox() As System.Windows.Forms.TextBox
        Return SecondTextBox
    End Function
    Friend Sub SetSecondTextBox(ByVal value As System.Windows.Forms.TextBox)
        SecondTextBox = value
    End Sub
    Friend WithEvents SecondaryHourSelector As DrataLor.ocxSeleccionarHora
    Friend Function GetSecondaryHourSelector() As DrataLor.ocxSeleccionarHora
        Return SecondaryHourSelector
    End Function
    Friend WithEvents SeventhDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetSeventhDatePicker() As System.Windows.Forms.DateTimePicker
        Return SeventhDatePicker
    End Function
    Friend WithEvents SeventhLabel As System.Windows.Forms.Label
    Friend WithEvents SeventhPanel As System.Windows.Forms.Panel
    Friend Function GetSeventhPanel() As System.Windows.Forms.Panel
        Return SeventhPanel
    End Function
    Friend WithEvents SeventhRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetSeventhRadioButton() As System.Windows.Forms.RadioButton
        Return SeventhRadioButton
    End Function
    Friend Function GetShowDatesCheck() As System.Windows.Forms.CheckBox
        Return EnabledCheck
    End Function
    Friend Function GetShowDetailsCheck() As System.Windows.Forms.CheckBox
        Return ShowDetailsCheck
    End Function
    Friend WithEvents ShowExtraFieldsCheck As New System.Windows.Forms.CheckBox
    Friend Function GetShowExtraFieldsCheck() As System.Windows.Forms.CheckBox
        Return ShowExtraFieldsCheck
    End Function
    Friend Function GetShowSummaryCheck() As System.Windows.Forms.CheckBox
        Return ShowSummaryCheck
    End Function
    Friend WithEvents SixthDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetSixthDatePicker() As System.Windows.Forms.DateTimePicker
        Return SixthDatePicker
    End Function
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents SixthPanel As System.Windows.Forms.Panel
    Friend WithEvents SixthRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetSixthRadioButton() As System.Windows.Forms.RadioButton
        Return SixthRadioButton
    End Function
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetStartDatePicker() As System.Windows.Forms.DateTimePicker
        Return StartDatePicker
    End Function
    Friend Function GetStepButton() As System.Windows.Forms.Button
        Return pnEliminarBD
    End Function
    Friend WithEvents TenthLabel As System.Windows.Forms.Label
    Friend WithEvents TenthRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetTenthRadioButton() As System.Windows.Forms.RadioButton
        Return TenthRadioButton
    End Function
    Friend WithEvents ThirdDatePicker As System.Windows.Forms.DateTimePicker
    Friend Function GetThirdDatePicker() As System.Windows.Forms.DateTimePicker
        Return ThirdDatePicker
    End Function
    Friend Function GetThirdFlowButton() As System.Windows.Forms.Button
        Return btnCapturaDestino
    End Function
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdPanel As System.Windows.Forms.Panel
    Friend Function GetThirdPanel() As System.Windows.Forms.Panel
        Return ThirdPanel
    End Function
    Friend WithEvents ThirdRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetThirdStepButton() As System.Windows.Forms.Button
        Return btnCapturaExportar
    End Function
    Friend WithEvents ThirteenthLabel As System.Windows.Forms.Label
    Friend Function GetTimeZone() As DrataLor.ocxSeleccionarHora
        Return PrimaryHourSelector
    End Function
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend Function GetToolsListView() As System.Windows.Forms.ListView
        Return ResultListView
    End Function
    Friend Function GetTransferButton() As System.Windows.Forms.Button
        Return Button1
    End Function
    Friend Function GetTransferCommentTextBox() As System.Windows.Forms.TextBox
        Return EntityCodeTextBox
    End Function
    Friend Function GetTransferReportsListView() As System.Windows.Forms.ListView
        Return lvBasesDepurar
    End Function
    Friend WithEvents TwelfthLabel As System.Windows.Forms.Label
    Friend Function GetWorkflowControl() As System.Windows.Forms.Button
        Return Button1
    End Function
    Friend WithEvents btnBDOrigen As System.Windows.Forms.Button
    Friend WithEvents btnBDSiguienteEnvio As System.Windows.Forms.Button
    Friend WithEvents btnCapturaDestino As System.Windows.Forms.Button
    Friend WithEvents btnCapturaExportar As System.Windows.Forms.Button
    Friend WithEvents btnEliminarBD As System.Windows.Forms.Button
    Friend WithEvents btnExportarCodigosPostales As System.Windows.Forms.Button
    Friend WithEvents btnInactivarAuditoria As System.Windows.Forms.Button
    Friend WithEvents btnQuitarArchivo As System.Windows.Forms.Button
    Friend WithEvents cbNoImportarEliminados As System.Windows.Forms.CheckBox
    Friend WithEvents chbConteoTotal As System.Windows.Forms.Label
    Friend WithEvents dtpFechaImportacion As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbArchivosCodigos As System.Windows.Forms.Panel
    Friend WithEvents lblArchivosImportar As System.Windows.Forms.Label
    Friend WithEvents lblBDOrigen As System.Windows.Forms.Label
    Friend WithEvents lblCapturaDestino As System.Windows.Forms.Label
    Friend WithEvents lblCapturaExportar As System.Windows.Forms.Label
    Friend WithEvents lblConsultaSIP As System.Windows.Forms.Label
    Friend WithEvents lblTablasBorradas As System.Windows.Forms.Label
    Friend WithEvents lvArchivosImportar As System.Windows.Forms.ListView
    Friend WithEvents lvBasesDepurar As System.Windows.Forms.ListView
    Friend WithEvents pnCapturas As System.Windows.Forms.Panel
    Friend WithEvents pnDatosDepuracion As System.Windows.Forms.Panel
    Friend WithEvents pnDepuracionInicial As System.Windows.Forms.Panel
    Friend WithEvents pnDepuraciones As System.Windows.Forms.Panel
    Friend WithEvents pnEliminarBD As System.Windows.Forms.Button
    Friend WithEvents pnEstadoBDPrincipal As System.Windows.Forms.Panel
    Friend WithEvents pnEstadoMigracion As System.Windows.Forms.Panel
    Friend WithEvents pnFechasImp As System.Windows.Forms.Panel
    Friend WithEvents pnHerramientasSIP As System.Windows.Forms.Panel
    Friend WithEvents pnImportaciones As System.Windows.Forms.Panel
    Friend WithEvents tsBarra As System.Windows.Forms.ToolStrip
End Class
