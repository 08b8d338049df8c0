Imports System.Convert
Imports objCaptura.Captura
Imports Declaraciones = DrataLor.modDeclaraciones
Imports vb = Microsoft.VisualBasic
Imports cnx = DrataLor.Cae
Imports DrataLor.Estructuras
Imports objFichas.frmFichas
Imports objFichas.frmFichasEventos
Imports System.ComponentModel

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class CaptureForm
    Inherits System.Windows.Forms.UserControl

#Region "Código generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' The Windows Forms designer needs this parameterless constructor to create the control on a
    ''' design surface. Adding required parameters or removing it stops the control from opening in
    ''' the designer.
    ''' </summary>
    Public Sub New()
        ' MyBase.New runs the UserControl constructor before InitializeComponent, so base-class
        ' setup is finished before the designer code adds and configures child controls; in Visual
        ' Basic an explicit MyBase.New call has to be the first statement of the constructor.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Each group's buttons run from top to bottom: add, remove, up, down; the handlers read
        ' the option from the end of the button's name.
        AddHandler GetGroup16Button2().Click, AddressOf OnEnableButtonClick
        ' Every subscription below comes after InitializeComponent, which is where the designer
        ' creates the child controls. AddHandler evaluates the getter's result first, so if a
        ' getter returns Nothing, that line throws a NullReferenceException and the rest of the
        ' wiring is skipped. Running a line twice subscribes the handler twice, and it would then
        ' run twice for each click.
        AddHandler GetGroup8Button4().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup2Button2().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup1Button2().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup10Button4().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup9Button4().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup4Button4().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup13Button2().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup12Button2().Click, AddressOf OnEnableButtonClick
        ' In group 11 the numbering differs from the other groups: Button5 goes to the enable
        ' handler, and Button4 goes to a handler that no other control uses.
        AddHandler GetGroup11Button5().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup7Button1().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup6Button2().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup3Button4().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup5Button1().Click, AddressOf OnEnableButtonClick
        AddHandler GetGroup14Button2().Click, AddressOf OnEnableButtonClick
        ' Standalone buttons such as Add, Import, Refresh and Search share the enable handler with
        ' the group buttons. One delegate serves all of them, so the handler can only tell which
        ' control was clicked from its sender argument.
        AddHandler GetAddButton().Click, AddressOf OnEnableButtonClick
        AddHandler GetImportButton().Click, AddressOf OnEnableButtonClick
        AddHandler GetRefreshButton().Click, AddressOf OnEnableButtonClick
        AddHandler GetPreviousButton().Click, AddressOf OnEnableButtonClick
        AddHandler GetSecondaryButton().Click, AddressOf OnEnableButtonClick
        AddHandler GetSearchButton().Click, AddressOf OnEnableButtonClick
        AddHandler GetRemoveButton2().Click, AddressOf OnEnableButtonClick
        ' This is the only control wired to OnDisableButtonClick, so group 11 has five handled
        ' buttons where the other groups have at most four.
        AddHandler GetGroup11Button4().Click, AddressOf OnDisableButtonClick
        ' A button's number inside its group does not fix its handler. In groups 8, 10, 9, 4 and
        ' 3, Button4 goes to enable, Button3 to reset, Button2 to toggle and Button1 to select. In
        ' group 16 they go Button2 enable, Button1 reset, Button4 toggle, Button3 select. In group
        ' 6 they go Button2 enable, Button3 reset, Button4 toggle, Button1 select. Check these
        ' lines before assuming a mapping.
        AddHandler GetGroup16Button1().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup8Button3().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup2Button1().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup1Button1().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup10Button3().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup9Button3().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup4Button3().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup13Button1().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup12Button1().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup11Button2().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup7Button2().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup6Button3().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup3Button3().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup5Button2().Click, AddressOf OnResetButtonClick
        AddHandler GetGroup14Button1().Click, AddressOf OnResetButtonClick
        ' Save, Export, Print, Next and Primary join the group buttons on the reset handler, so a
        ' change there affects both kinds of control.
        AddHandler GetSaveButton().Click, AddressOf OnResetButtonClick
        AddHandler GetExportButton().Click, AddressOf OnResetButtonClick
        AddHandler GetPrintButton().Click, AddressOf OnResetButtonClick
        AddHandler GetNextButton().Click, AddressOf OnResetButtonClick
        AddHandler GetPrimaryButton().Click, AddressOf OnResetButtonClick
        ' Toggle and select handlers are wired only for groups 16, 8, 10, 9, 4, 11, 6 and 3.
        ' Groups 2, 1, 13, 12 and 14 have only Button2 (enable) and Button1 (reset) handled.
        ' Groups 7 and 5 swap these, with Button1 on enable and Button2 on reset.
        AddHandler GetGroup16Button4().Click, AddressOf OnToggleButtonClick
        AddHandler GetGroup8Button2().Click, AddressOf OnToggleButtonClick
        AddHandler GetGroup10Button2().Click, AddressOf OnToggleButtonClick
        AddHandler GetGroup9Button2().Click, AddressOf OnToggleButtonClick
        AddHandler GetGroup4Button2().Click, AddressOf OnToggleButtonClick
        AddHandler GetGroup11Button3().Click, AddressOf OnToggleButtonClick
        AddHandler GetGroup6Button4().Click, AddressOf OnToggleButtonClick
        AddHandler GetGroup3Button2().Click, AddressOf OnToggleButtonClick
        ' Cancel is the only non-group control on the toggle handler.
        AddHandler GetCancelButton().Click, AddressOf OnToggleButtonClick
        ' This handler gets eight group buttons plus the Remove button on the last line of this
        ' block. GetRemoveButton2 goes to the enable handler instead, so the two remove getters
        ' lead to different handlers.
        AddHandler GetGroup16Button3().Click, AddressOf OnSelectButtonClick
        AddHandler GetGroup8Button1().Click, AddressOf OnSelectButtonClick
        AddHandler GetGroup10Button1().Click, AddressOf OnSelectButtonClick
        AddHandler GetGroup9Button1().Click, AddressOf OnSelectButtonClick
        AddHandler GetGroup4Button1().Click, AddressOf OnSelectButtonClick
        AddHandler GetGroup11Button1().Click, AddressOf OnSelectButtonClick
        AddHandler GetGroup6Button1().Click, AddressOf OnSelectButtonClick
        AddHandler GetGroup3Button1().Click, AddressOf OnSelectButtonClick
        ' GetRemoveButton and GetRemoveButton2 are different getters wired to different handlers,
        ' so check which one a change is meant for.
        AddHandler GetRemoveButton().Click, AddressOf OnSelectButtonClick
        ' These check controls subscribe to Click, not CheckedChanged. On a WinForms CheckBox,
        ' Click fires for mouse and keyboard toggles but not when code sets Checked, so setting
        ' Checked from code does not run HandleButtonClick.
        AddHandler GetHeaderCheck1().Click, AddressOf HandleButtonClick
        AddHandler GetEnabledCheck().Click, AddressOf HandleButtonClick
        AddHandler GetHeaderCheck3().Click, AddressOf HandleButtonClick
        AddHandler GetFooterCheck1().Click, AddressOf HandleButtonClick
        AddHandler GetFooterCheck2().Click, AddressOf HandleButtonClick
        AddHandler GetDebugCheck().Click, AddressOf HandleButtonClick
        AddHandler GetAutoSaveCheck().Click, AddressOf HandleButtonClick
        AddHandler GetGroup18Check().Click, AddressOf HandleButtonClick
        AddHandler GetShowHiddenCheck().Click, AddressOf HandleButtonClick
        ' GetConfirmCheckBox and GetConfirmCheck are separate getters and both are wired here.
        ' Changing one leaves the other's subscription in place.
        AddHandler GetConfirmCheckBox().Click, AddressOf HandleButtonClick
        AddHandler GetConfirmCheck().Click, AddressOf HandleButtonClick
        AddHandler GetGroup19Check().Click, AddressOf HandleButtonClick
        ' Six text boxes each get the same three subscriptions (Enter, Validating, TextChanged),
        ' so the three shared handlers must use sender to find out which box raised the event.
        AddHandler GetValueBox().Enter, AddressOf HandleTextEnter
        ' Validating fires when focus leaves the box toward a control whose CausesValidation is
        ' True. If the handler sets e.Cancel to True, focus stays in the box and the user cannot
        ' move on until the value passes.
        AddHandler GetValueBox().Validating, AddressOf HandleFieldValidating
        ' TextChanged fires on every keystroke and also whenever code assigns Text. If
        ' HandleTextFormatting writes back to Text, the event fires again, so the formatting must
        ' stop changing the text after one pass or it will keep re-entering.
        AddHandler GetValueBox().TextChanged, AddressOf HandleTextFormatting
        AddHandler GetFilterTextBox().Enter, AddressOf HandleTextEnter
        AddHandler GetFilterTextBox().Validating, AddressOf HandleFieldValidating
        AddHandler GetFilterTextBox().TextChanged, AddressOf HandleTextFormatting
        AddHandler GetSearchTextBox().Enter, AddressOf HandleTextEnter
        AddHandler GetSearchTextBox().Validating, AddressOf HandleFieldValidating
        AddHandler GetSearchTextBox().TextChanged, AddressOf HandleTextFormatting
        AddHandler GetGroup8TextBox().Enter, AddressOf HandleTextEnter
        AddHandler GetGroup8TextBox().Validating, AddressOf HandleFieldValidating
        AddHandler GetGroup8TextBox().TextChanged, AddressOf HandleTextFormatting
        AddHandler GetGroup10TextBox().Enter, AddressOf HandleTextEnter
        AddHandler GetGroup10TextBox().Validating, AddressOf HandleFieldValidating
        AddHandler GetGroup10TextBox().TextChanged, AddressOf HandleTextFormatting
        AddHandler GetDetailTextBox().Enter, AddressOf HandleTextEnter
        AddHandler GetDetailTextBox().Validating, AddressOf HandleFieldValidating
        AddHandler GetDetailTextBox().TextChanged, AddressOf HandleTextFormatting
        ' ItemCheck on both ListView and CheckedListBox fires before the item's check state
        ' changes. OnItemCheck must read the new state from e.NewValue, because the item still
        ' reports its old state during the event.
        AddHandler GetGroup17List().ItemCheck, AddressOf OnItemCheck
        ' If the grid is a DataGridView, CellClick also fires for header clicks, with RowIndex or
        ' ColumnIndex set to -1, so the handler must allow for negative indexes before it reads a
        ' row.
        AddHandler GetRecordGrid().CellClick, AddressOf HandleGridCellClick
        ' Two capture objects raise BotonAplicado into one handler; sender is the only way to tell
        ' them apart.
        AddHandler GetActiveCapture().BotonAplicado, AddressOf HandleCaptureChanging
        AddHandler GetPendingCapture().BotonAplicado, AddressOf HandleCaptureChanging
        ' The pending capture is the only one wired to CampoAplicado. It raises three of these
        ' events (BotonAplicado, CampoAplicado and CampoModificado), each going to a different
        ' handler.
        AddHandler GetPendingCapture().CampoAplicado, AddressOf UpdateSelectedLine
        ' Six capture getters feed CampoModificado into the same HandleCaptureChanged, so a field
        ' change in any of them runs the same code.
        AddHandler GetCaptura().CampoModificado, AddressOf HandleCaptureChanged
        AddHandler GetSelectedCapture().CampoModificado, AddressOf HandleCaptureChanged
        AddHandler GetLastCapture().CampoModificado, AddressOf HandleCaptureChanged
        AddHandler GetGroup2Capture().CampoModificado, AddressOf HandleCaptureChanged
        AddHandler GetPendingCapture().CampoModificado, AddressOf HandleCaptureChanged
        AddHandler GetActiveCapture().CampoModificado, AddressOf HandleCaptureChanged
        ' Both catalog pickers report Modificado through one shared handler.
        AddHandler GetCatalogPicker().Modificado, AddressOf HandleStateChange
        AddHandler GetSecondCatalogPicker().Modificado, AddressOf HandleStateChange
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These fields belong to the designer region. The designer rewrites this region whenever the
    ''' control is edited on the design surface, so hand edits here can be lost. Add or rename
    ''' controls through the designer instead.
    ''' </summary>
    Private _topPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' None of these fields is declared WithEvents, so no Handles clause can attach to them; their
    ''' events can only be connected with AddHandler, as the constructor does through its getters.
    ''' Being Private, they cannot be reached from outside the class.
    ''' </summary>
    Private _headerPanel As System.Windows.Forms.Panel
    Private _footerPanel As System.Windows.Forms.Panel
    Private _titleLabel As System.Windows.Forms.Label
    Private _filterPanel As System.Windows.Forms.Panel
    Private _selectAllCheck As System.Windows.Forms.CheckBox
    Private _itemsList As System.Windows.Forms.ListView
    Private _nameColumn As System.Windows.Forms.ColumnHeader
    Private _countLabel As System.Windows.Forms.Label
    Private _buttonPanel As System.Windows.Forms.Panel
    Private _statusLabel As System.Windows.Forms.Label
    Private _addButton As System.Windows.Forms.Button
    Private _removeButton As System.Windows.Forms.Button
    Private _actionPanel As System.Windows.Forms.Panel
    Private _okButton As System.Windows.Forms.Button
    Private _cancelButton As System.Windows.Forms.Button
    Private _captionLabel As System.Windows.Forms.Label
    Private _refreshButton As System.Windows.Forms.Button
    Private _clearButton As System.Windows.Forms.Button
    Private _toolbarPanel As System.Windows.Forms.Panel
    Private _firstButton As System.Windows.Forms.Button
    Private _lastButton As System.Windows.Forms.Button
    Private _sectionLabel As System.Windows.Forms.Label
    Private _detailList As System.Windows.Forms.ListView
    Private _codeColumn As System.Windows.Forms.ColumnHeader
    Private _descriptionColumn As System.Windows.Forms.ColumnHeader
    Private _listPanel As System.Windows.Forms.Panel
    Private _historyList As System.Windows.Forms.ListView
    Private _dateColumn As System.Windows.Forms.ColumnHeader
    Private _userColumn As System.Windows.Forms.ColumnHeader
    Private _editButton As System.Windows.Forms.Button
    Private _deleteButton As System.Windows.Forms.Button
    Private _headingLabel As System.Windows.Forms.Label
    Private _gridPanel As System.Windows.Forms.Panel
    Private _logList As System.Windows.Forms.ListView
    Private _timeColumn As System.Windows.Forms.ColumnHeader
    Private _messageColumn As System.Windows.Forms.ColumnHeader
    Private _upButton As System.Windows.Forms.Button
    Private _downButton As System.Windows.Forms.Button
    Private _moveButton As System.Windows.Forms.Button
    Private _resetButton As System.Windows.Forms.Button
    Private _noteLabel As System.Windows.Forms.Label
    Private _searchPanel As System.Windows.Forms.Panel
    Private _attachmentList As System.Windows.Forms.ListView
    Private _fileNameColumn As System.Windows.Forms.ColumnHeader
    Private _fileSizeColumn As System.Windows.Forms.ColumnHeader
    Private _browseButton As System.Windows.Forms.Button
    Private _uploadButton As System.Windows.Forms.Button
    Private _previewButton As System.Windows.Forms.Button
    Private _downloadButton As System.Windows.Forms.Button
    Private _attachmentLabel As System.Windows.Forms.Label
    Private _summaryPanel As System.Windows.Forms.Panel
    Private _summaryList As System.Windows.Forms.ListView
    Private _summaryKeyColumn As System.Windows.Forms.ColumnHeader
    Private _summaryValueColumn As System.Windows.Forms.ColumnHeader
    Private _applyButton As System.Windows.Forms.Button
    Private _closeButton As System.Windows.Forms.Button
    Private _printButton As System.Windows.Forms.Button
    Private _exportButton As System.Windows.Forms.Button
    Private _searchLabel As System.Windows.Forms.Label
    Private _searchBox As System.Windows.Forms.TextBox
    Private _amountLabel As System.Windows.Forms.Label
    Private _amountBox As System.Windows.Forms.TextBox
    Private _dateLabel As System.Windows.Forms.Label
    Private _optionsPanel As System.Windows.Forms.Panel
    Private _optionsLabel As System.Windows.Forms.Label
    Private _includeTaxCheck As System.Windows.Forms.CheckBox
    Private _includeDiscountCheck As System.Windows.Forms.CheckBox
    Private _includeNotesCheck As System.Windows.Forms.CheckBox
    Private _activeOnlyCheck As System.Windows.Forms.CheckBox
    Private _detailPanel As System.Windows.Forms.Panel
    Private _detailItemsList As System.Windows.Forms.ListView
    Private _detailCodeColumn As System.Windows.Forms.ColumnHeader
    Private _detailNameColumn As System.Windows.Forms.ColumnHeader
    Private _detailAddButton As System.Windows.Forms.Button
    Private _detailRemoveButton As System.Windows.Forms.Button
    Private _detailLabel As System.Windows.Forms.Label
    Private _rowsPanel As System.Windows.Forms.Panel
    Private _rowsList As System.Windows.Forms.ListView
    Private _rowIdColumn As System.Windows.Forms.ColumnHeader
    Private _rowValueColumn As System.Windows.Forms.ColumnHeader
    Private _rowAddButton As System.Windows.Forms.Button
    Private _rowEditButton As System.Windows.Forms.Button
    Private _rowLabel As System.Windows.Forms.Label
    Private _linesPanel As System.Windows.Forms.Panel
    Private _linesList As System.Windows.Forms.ListView
    Private _lineIdColumn As System.Windows.Forms.ColumnHeader
    Private _lineTextColumn As System.Windows.Forms.ColumnHeader
    Private _lineAddButton As System.Windows.Forms.Button
    Private _lineRemoveButton As System.Windows.Forms.Button
    Private _linesLabel As System.Windows.Forms.Label
    Private _verifiedPanel As System.Windows.Forms.Panel
    Private _verifiedCheck As System.Windows.Forms.CheckBox
    Private _verifyButton As System.Windows.Forms.Button
    Private _rejectButton As System.Windows.Forms.Button
    Private _approveButton As System.Windows.Forms.Button
    Private _statusPanel As System.Windows.Forms.Panel
    Private _statusTextLabel As System.Windows.Forms.Label
    Private _infoPanel As System.Windows.Forms.Panel
    Private _infoLabel As System.Windows.Forms.Label
    Private _warningPanel As System.Windows.Forms.Panel
    Private _warningLabel As System.Windows.Forms.Label
    Private _helpButton As System.Windows.Forms.Button
    Private _errorList As System.Windows.Forms.ListView
    Private _errorCodeColumn As System.Windows.Forms.ColumnHeader
    Private _errorTextColumn As System.Windows.Forms.ColumnHeader
    Private _retryButton As System.Windows.Forms.Button
    Private _skipButton As System.Windows.Forms.Button
    Private _ignoreButton As System.Windows.Forms.Button
    Private _pendingList As System.Windows.Forms.ListView
    Private _pendingIdColumn As System.Windows.Forms.ColumnHeader
    Private _pendingDateColumn As System.Windows.Forms.ColumnHeader
    Private _pendingAcceptButton As System.Windows.Forms.Button
    Private _pendingRejectButton As System.Windows.Forms.Button
    Private _pendingHoldButton As System.Windows.Forms.Button
    Private _completedList As System.Windows.Forms.ListView
    Private _completedIdColumn As System.Windows.Forms.ColumnHeader
    Private _completedDateColumn As System.Windows.Forms.ColumnHeader
    Private _completedOpenButton As System.Windows.Forms.Button
    Private _completedCopyButton As System.Windows.Forms.Button
    Private _completedArchiveButton As System.Windows.Forms.Button
    Private _footnotePanel As System.Windows.Forms.Panel
    Private _footnoteList As System.Windows.Forms.ListView
    Private _footnoteKeyColumn As System.Windows.Forms.ColumnHeader
    Private _footnoteTextColumn As System.Windows.Forms.ColumnHeader
    Private _footnoteFirstButton As System.Windows.Forms.Button
    Private _footnotePrevButton As System.Windows.Forms.Button
    Private _footnoteNextButton As System.Windows.Forms.Button
    Private _footnoteLastButton As System.Windows.Forms.Button
    Private _footnoteLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Six fields share the objCaptura.Captura type: _captureSource, _primaryCapture,
    ''' _secondaryCapture, _tertiaryCapture, _extraCapture and _captura. When wiring up or reading a
    ''' capture, confirm which of these is meant, because the names alone do not separate their
    ''' roles.
    ''' </summary>
    Private _captureSource As objCaptura.Captura
    ''' <summary>
    ''' Like the other capture fields, _captureSource is not WithEvents. Events it raises reach a
    ''' handler only if AddHandler is applied to this instance.
    ''' </summary>
    Private _captureBarPanel As System.Windows.Forms.Panel
    Private _captureBarLabel As System.Windows.Forms.Label
    Private _captureStartButton As System.Windows.Forms.Button
    Private _captureFilterBox As System.Windows.Forms.TextBox
    Private _captureResultPanel As System.Windows.Forms.Panel
    Private _captureResultList As System.Windows.Forms.ListView
    Private _captureResultColumn As System.Windows.Forms.ColumnHeader
    Private _captureCancelButton As System.Windows.Forms.Button
    Private _captureConfirmButton As System.Windows.Forms.Button
    Private _captureResultLabel As System.Windows.Forms.Label
    Private _captureTopPanel As System.Windows.Forms.Panel
#End Region

#Region "Declaraciones"
    ''' <summary>
    ''' These four Long fields share one declaration and all start at 0 when the control is built. A
    ''' maintainer who splits them into separate declarations can give each its own initializer, but
    ''' the starting value would then no longer be shared.
    ''' </summary>
    Private _parentId, _endTicks, _elapsedTicks, _lastTicks As Long
    ''' <summary>
    ''' Assigning Nothing to a Boolean gives False, so this flag and the other Boolean flags below
    ''' all start False when the control is built. If any of them were changed to Boolean?, the same
    ''' initializer would leave the value null rather than False, and every check of the flag would
    ''' need to handle that third state.
    ''' </summary>
    Private _isLoaded As Boolean = Nothing
    ''' <summary>
    ''' Private, like the flags around it, so only code inside this class can set it.
    ''' </summary>
    Private _changePending As Boolean = Nothing
    ''' <summary>
    ''' No initializer, so it holds the default value of flFlujoTrabajo until something assigns it;
    ''' code that reads it first gets that default.
    ''' </summary>
    Private _currentFlow As flFlujoTrabajo
    ''' <summary>
    ''' _hasChanges and _changePending are independent fields. Clearing or setting one leaves the
    ''' other as it was, so any code that resets change state has to handle both.
    ''' </summary>
    Private _hasChanges As Boolean = Nothing
    ''' <summary>
    ''' Starts False, so any test of it that runs before the first assignment takes the False
    ''' branch.
    ''' </summary>
    Private _isBusy As Boolean = Nothing
    ''' <summary>
    ''' No initializer, so it is Nothing until assigned, and any member access before then throws a
    ''' NullReferenceException. If this is the Visual Basic Collection, its indexes start at 1 and
    ''' items can also be looked up by string key.
    ''' </summary>
    Private _fieldCells As Collection
    ''' <summary>
    ''' Starts False, like the other Boolean flags; _forceEnabled just below is a separate Friend
    ''' field and is not tied to this one by anything in these declarations.
    ''' </summary>
    Private _editable As Boolean = Nothing
    ''' <summary>
    ''' This field is Friend, unlike the Private flags around it, so any code in the same assembly
    ''' can read or change it directly without going through this control.
    ''' </summary>
    Friend _forceEnabled As Boolean = Nothing
    ''' <summary>
    ''' This field is also Friend. It has no initializer, so it keeps the default value of
    ''' dcTipoObjeto until something assigns it.
    ''' </summary>
    Friend ObjectType As dcTipoObjeto
#End Region

#Region "Eventos Propietarios (CaptureForm)"
    ''' <summary>
    ''' No initializer, so it holds the default value of ItemState until assigned.
    ''' </summary>
    Private _recordChangedHandlers As ItemState

    ''' <summary>
    ''' If CheckChangedHandler is a delegate type, this field is Nothing until assigned, and
    ''' invoking it then throws. Callers need a Nothing check or ?.Invoke before calling it.
    ''' </summary>
    Private _checkChangedHandler As CheckChangedHandler

    ''' <summary>
    ''' Same rule as the field above: no initializer, so it holds the default value of
    ''' StateChangedHandler until assigned, and anything that calls through it must allow for that.
    ''' </summary>
    Private _changeHandler As StateChangedHandler
#End Region
End Class
