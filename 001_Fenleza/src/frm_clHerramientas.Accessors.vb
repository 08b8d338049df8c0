' Control fields of frm_clHerramientas that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_clHerramientas
    Friend WithEvents ActionButton As New System.Windows.Forms.Button
    Friend Function GetActionButton() As System.Windows.Forms.Button
        Return ActionButton
    End Function
    Friend WithEvents AllItemsRadioButton As New System.Windows.Forms.RadioButton
    Friend Function GetAllItemsRadioButton() As System.Windows.Forms.RadioButton
        Return AllItemsRadioButton
    End Function
    Friend WithEvents AreaButton As New System.Windows.Forms.Button
    Friend Function GetAreaButton() As System.Windows.Forms.Button
        Return AreaButton
    End Function
    Friend WithEvents AssigneeListView As New System.Windows.Forms.ListView
    Friend Function GetAssigneeListView() As System.Windows.Forms.ListView
        Return AssigneeListView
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
    Friend WithEvents CaptureMappingGrid As New System.Windows.Forms.DataGridView
    Friend Function GetCaptureMappingGrid() As System.Windows.Forms.DataGridView
        Return CaptureMappingGrid
    End Function
    Friend CaptureTypeList As Object
    Friend Function GetCaptureTypeList() As Object
        Return CaptureTypeList
    End Function
    Friend WithEvents CheckedReportsListView As New System.Windows.Forms.ListView
    Friend Function GetCheckedReportsListView() As System.Windows.Forms.ListView
        Return CheckedReportsListView
    End Function
    Friend WithEvents ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CommentTextBox As New System.Windows.Forms.TextBox
    Friend Function GetCommentTextBox() As System.Windows.Forms.TextBox
        Return CommentTextBox
    End Function
    Friend Function GetContactsPanel() As System.Windows.Forms.Panel
        Return pnDepuraciones
    End Function
    Friend WithEvents ContentManagerPanel As New System.Windows.Forms.Panel
    Friend Function GetContentManagerPanel() As System.Windows.Forms.Panel
        Return ContentManagerPanel
    End Function
    Friend WithEvents CreatePendingCheck As New System.Windows.Forms.CheckBox
    Friend Function GetCreatePendingCheck() As System.Windows.Forms.CheckBox
        Return CreatePendingCheck
    End Function
    Friend WithEvents DataCaptionLabel As New System.Windows.Forms.Label
    Friend Function GetDataCaptionLabel() As System.Windows.Forms.Label
        Return DataCaptionLabel
    End Function
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend Function GetDataGrid() As System.Windows.Forms.DataGridView
        Return DataGrid
    End Function
    Friend WithEvents DatesPanel As New System.Windows.Forms.Panel
    Friend Function GetDatesPanel() As System.Windows.Forms.Panel
        Return DatesPanel
    End Function
    Friend WithEvents DescriptionBox As New System.Windows.Forms.TextBox
    Friend Function GetDescriptionBox() As System.Windows.Forms.TextBox
        Return DescriptionBox
    End Function
    Friend WithEvents DraftRadioButton As New System.Windows.Forms.RadioButton
    Friend Function GetDraftRadioButton() As System.Windows.Forms.RadioButton
        Return DraftRadioButton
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
    Friend WithEvents EntryDatePicker As New System.Windows.Forms.DateTimePicker
    Friend Function GetEntryDatePicker() As System.Windows.Forms.DateTimePicker
        Return EntryDatePicker
    End Function
    Friend Function GetEntryExtraFieldsList() As System.Windows.Forms.Button
        Return PreparedByButton
    End Function
    Friend Function GetExitContentManager() As System.Windows.Forms.Button
        Return ObjectWorkflowButton
    End Function
    Friend WithEvents ExitHourSelector As New DrataLor.ocxSeleccionarHora
    Friend Function GetExitHourSelector() As DrataLor.ocxSeleccionarHora
        Return ExitHourSelector
    End Function
    Friend Function GetExitManufactureControl() As System.Windows.Forms.Button
        Return NotifyObjectButton
    End Function
    Friend Function GetExitPanel() As System.Windows.Forms.Panel
        Return pnCapturas
    End Function
    Friend WithEvents ExitSmsRadioButton As New System.Windows.Forms.RadioButton
    Friend Function GetExitSmsRadioButton() As System.Windows.Forms.RadioButton
        Return ExitSmsRadioButton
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
    Friend WithEvents FirstDatePicker As New System.Windows.Forms.DateTimePicker
    Friend Function GetFirstDatePicker() As System.Windows.Forms.DateTimePicker
        Return FirstDatePicker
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
    Friend WithEvents FlowButton As New System.Windows.Forms.Button
    Friend Function GetFlowButton() As System.Windows.Forms.Button
        Return FlowButton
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
    Friend WithEvents GroupContentGrid As New System.Windows.Forms.DataGridView
    Friend Function GetGroupContentGrid() As System.Windows.Forms.DataGridView
        Return GroupContentGrid
    End Function
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend Function GetInputTextBox() As System.Windows.Forms.TextBox
        Return InputTextBox
    End Function
    Friend WithEvents InventoryButton As New System.Windows.Forms.Button
    Friend Function GetInventoryButton() As System.Windows.Forms.Button
        Return InventoryButton
    End Function
    Friend InventoryFileControl As Object
    Friend Function GetInventoryFileControl() As Object
        Return InventoryFileControl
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
    Friend WithEvents LogButton As New System.Windows.Forms.Button
    Friend Function GetLogButton() As System.Windows.Forms.Button
        Return LogButton
    End Function
    Friend WithEvents LogTypeButton As New System.Windows.Forms.Button
    Friend Function GetLogTypeButton() As System.Windows.Forms.Button
        Return LogTypeButton
    End Function
    Friend Function GetMainContentPanel() As System.Windows.Forms.Button
        Return NotifyWorkflowButton
    End Function
    Friend WithEvents ManualDateRadioButton As New System.Windows.Forms.RadioButton
    Friend Function GetManualDateRadioButton() As System.Windows.Forms.RadioButton
        Return ManualDateRadioButton
    End Function
    Friend WithEvents NinthLabel As System.Windows.Forms.Label
    Friend WithEvents NinthRadioButton As System.Windows.Forms.RadioButton
    Friend Function GetNinthRadioButton() As System.Windows.Forms.RadioButton
        Return NinthRadioButton
    End Function
    Friend WithEvents NoDelayRadioButton As New System.Windows.Forms.RadioButton
    Friend Function GetNoDelayRadioButton() As System.Windows.Forms.RadioButton
        Return NoDelayRadioButton
    End Function
    Friend WithEvents NotificationsGroup As New System.Windows.Forms.GroupBox
    Friend Function GetNotificationsGroup() As System.Windows.Forms.GroupBox
        Return NotificationsGroup
    End Function
    Friend NotifyList As Object
    Friend Function GetNotifyList() As Object
        Return NotifyList
    End Function
    Friend WithEvents NotifyObjectButton As New System.Windows.Forms.Button
    Friend Function GetNotifyObjectButton() As System.Windows.Forms.Button
        Return NotifyObjectButton
    End Function
    Friend WithEvents NotifyWorkflowButton As New System.Windows.Forms.Button
    Friend Function GetNotifyWorkflowButton() As System.Windows.Forms.Button
        Return NotifyWorkflowButton
    End Function
    Friend WithEvents ObjectButton As New System.Windows.Forms.Button
    Friend Function GetObjectButton() As System.Windows.Forms.Button
        Return ObjectButton
    End Function
    Friend WithEvents ObjectWorkflowButton As New System.Windows.Forms.Button
    Friend Function GetObjectWorkflowButton() As System.Windows.Forms.Button
        Return ObjectWorkflowButton
    End Function
    Friend WithEvents OptionsCheckBox As New System.Windows.Forms.CheckBox
    Friend Function GetOptionsCheckBox() As System.Windows.Forms.CheckBox
        Return OptionsCheckBox
    End Function
    Friend Function GetOptionsPanel() As System.Windows.Forms.Panel
        Return OptionsPanel
    End Function
    Friend PageSizeControl As Object
    Friend Function GetPageSizeControl() As Object
        Return PageSizeControl
    End Function
    Friend WithEvents PendingProcessCombo As New System.Windows.Forms.ComboBox
    Friend Function GetPendingProcessCombo() As System.Windows.Forms.ComboBox
        Return PendingProcessCombo
    End Function
    Friend WithEvents PreparedByButton As New System.Windows.Forms.Button
    Friend Function GetPreparedByButton() As System.Windows.Forms.Button
        Return PreparedByButton
    End Function
    Friend Function GetPrimaryGrid() As System.Windows.Forms.DataGridView
        Return PrimaryGrid
    End Function
    Friend WithEvents PrimaryHourSelector As DrataLor.ocxSeleccionarHora
    Friend Function GetPrimaryHourSelector() As DrataLor.ocxSeleccionarHora
        Return PrimaryHourSelector
    End Function
    Friend WithEvents ProtectionListView As New System.Windows.Forms.ListView
    Friend Function GetProtectionListView() As System.Windows.Forms.ListView
        Return ProtectionListView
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
        Return ReviewWorkflowButton
    End Function
    Friend Function GetReceptionExpiryControl() As System.Windows.Forms.Button
        Return ReviewTypeButton
    End Function
    Friend Function GetReceptionManufactureControl() As System.Windows.Forms.Button
        Return ObjectButton
    End Function
    Friend Function GetReceptionPanel() As System.Windows.Forms.Panel
        Return pnImportaciones
    End Function
    Friend WithEvents ReceptionReferencesLabel As New System.Windows.Forms.Label
    Friend Function GetReceptionReferencesLabel() As System.Windows.Forms.Label
        Return ReceptionReferencesLabel
    End Function
    Friend RecipientsList As Object
    Friend Function GetRecipientsList() As Object
        Return RecipientsList
    End Function
    Friend Function GetRecordToolStrip() As System.Windows.Forms.ToolStrip
        Return tsBarra
    End Function
    Friend WithEvents ReportListView As New System.Windows.Forms.ListView
    Friend Function GetReportListView() As System.Windows.Forms.ListView
        Return ReportListView
    End Function
    Friend WithEvents ResultListView As System.Windows.Forms.ListView
    Friend WithEvents ReviewTypeButton As New System.Windows.Forms.Button
    Friend Function GetReviewTypeButton() As System.Windows.Forms.Button
        Return ReviewTypeButton
    End Function
    Friend WithEvents ReviewWorkflowButton As New System.Windows.Forms.Button
    Friend Function GetReviewWorkflowButton() As System.Windows.Forms.Button
        Return ReviewWorkflowButton
    End Function
    Friend WithEvents ScheduleTimeControl As New DrataLor.ocxSeleccionarHora
    Friend Function GetScheduleTimeControl() As DrataLor.ocxSeleccionarHora
        Return ScheduleTimeControl
    End Function
    Friend WithEvents SecondAssigneeListView As New System.Windows.Forms.ListView
    Friend Function GetSecondAssigneeListView() As System.Windows.Forms.ListView
        Return SecondAssigneeListView
    End Function
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend Function GetSecondButton() As System.Windows.Forms.Button
        Return SecondButton
    End Function
    Friend WithEvents SecondDatePicker As New System.Windows.Forms.DateTimePicker
    Friend Function GetSecondDatePicker() As System.Windows.Forms.DateTimePicker
        Return SecondDatePicker
    End Function
    Friend WithEvents SecondFlowButton As New System.Windows.Forms.Button
    Friend Function GetSecondFlowButton() As System.Windows.Forms.Button
        Return SecondFlowButton
    End Function
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondStepButton As New System.Windows.Forms.Button
    Friend Function GetSecondStepButton() As System.Windows.Forms.Button
        Return SecondStepButton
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
    Friend WithEvents ShowDatesCheck As New System.Windows.Forms.CheckBox
    Friend Function GetShowDatesCheck() As System.Windows.Forms.CheckBox
        Return ShowDatesCheck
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
    Friend WithEvents StepButton As New System.Windows.Forms.Button
    Friend Function GetStepButton() As System.Windows.Forms.Button
        Return StepButton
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
    Friend WithEvents ThirdFlowButton As New System.Windows.Forms.Button
    Friend Function GetThirdFlowButton() As System.Windows.Forms.Button
        Return ThirdFlowButton
    End Function
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdPanel As System.Windows.Forms.Panel
    Friend Function GetThirdPanel() As System.Windows.Forms.Panel
        Return ThirdPanel
    End Function
    Friend WithEvents ThirdRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdStepButton As New System.Windows.Forms.Button
    Friend Function GetThirdStepButton() As System.Windows.Forms.Button
        Return ThirdStepButton
    End Function
    Friend WithEvents ThirteenthLabel As System.Windows.Forms.Label
    Friend WithEvents TimeZone As New DrataLor.ocxSeleccionarHora
    Friend Function GetTimeZone() As DrataLor.ocxSeleccionarHora
        Return TimeZone
    End Function
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolsListView As New System.Windows.Forms.ListView
    Friend Function GetToolsListView() As System.Windows.Forms.ListView
        Return ToolsListView
    End Function
    Friend WithEvents TransferButton As New System.Windows.Forms.Button
    Friend Function GetTransferButton() As System.Windows.Forms.Button
        Return TransferButton
    End Function
    Friend WithEvents TransferCommentTextBox As New System.Windows.Forms.TextBox
    Friend Function GetTransferCommentTextBox() As System.Windows.Forms.TextBox
        Return TransferCommentTextBox
    End Function
    Friend WithEvents TransferReportsListView As New System.Windows.Forms.ListView
    Friend Function GetTransferReportsListView() As System.Windows.Forms.ListView
        Return TransferReportsListView
    End Function
    Friend WithEvents TwelfthLabel As System.Windows.Forms.Label
    Friend WorkflowControl As Object
    Friend Function GetWorkflowControl() As Object
        Return WorkflowControl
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
