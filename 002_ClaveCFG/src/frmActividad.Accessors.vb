' Control fields of frmActividad that its files create in InitializeComponent or reach through Get/Set accessors, with those accessors.
Partial Class frmActividad
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader79 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PnlGrado As System.Windows.Forms.Panel
    Friend WithEvents activityList As System.Windows.Forms.ListView
    Friend WithEvents activityListColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents archiveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents cancelButton2 As System.Windows.Forms.Button
    Friend WithEvents chkCampoMultiModalMedio As System.Windows.Forms.CheckBox
    Friend WithEvents chkCampoMultiModalRecurso As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrado1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrado2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrado3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrado4 As System.Windows.Forms.CheckBox
    Friend WithEvents clearButton As System.Windows.Forms.Button
    Friend WithEvents cmdActividad As System.Windows.Forms.Button
    Friend WithEvents cmdActividadEstado As System.Windows.Forms.Button
    Friend WithEvents cmdAyuda As System.Windows.Forms.Button
    Friend WithEvents cmdCampoAniosEscolares As System.Windows.Forms.Button
    Friend WithEvents cmdCampoMMAsepto As System.Windows.Forms.Button
    Friend WithEvents cmdCampoMMMedio As System.Windows.Forms.Button
    Friend WithEvents cmdCampoMMRecurso As System.Windows.Forms.Button
    Friend WithEvents cmdCampoMMTextoAdaptado As System.Windows.Forms.Button
    Friend WithEvents cmdCampoNivelEducativo As System.Windows.Forms.Button
    Friend WithEvents cmdCampoSubCampo As System.Windows.Forms.Button
    Friend WithEvents cmdGrado1 As System.Windows.Forms.Button
    Friend WithEvents cmdGrado2 As System.Windows.Forms.Button
    Friend WithEvents cmdGrado3 As System.Windows.Forms.Button
    Friend WithEvents cmdGrado4 As System.Windows.Forms.Button
    Friend WithEvents cmdGradoResumen1 As System.Windows.Forms.Button
    Friend WithEvents cmdGradoResumen2 As System.Windows.Forms.Button
    Friend WithEvents cmdPropositosCCriteriosdegraduacion As System.Windows.Forms.Button
    Friend WithEvents cmdPropositosCEscaladegraduacion As System.Windows.Forms.Button
    Friend WithEvents cmdPropositosCRubroEvaluacion As System.Windows.Forms.Button
    Friend WithEvents cmdPropositosCSugerencia1 As System.Windows.Forms.Button
    Friend WithEvents cmdPropositosCSugerencia2 As System.Windows.Forms.Button
    Friend WithEvents colGradoResumen As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPropositosCAlternativas As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPropositosCRubroEvaluacion As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPropositosCSugerencia As System.Windows.Forms.ColumnHeader
    Friend WithEvents deleteButton As System.Windows.Forms.Button
    Friend WithEvents detailColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents detailLabel As System.Windows.Forms.Label
    Friend WithEvents detailList As System.Windows.Forms.ListView
    Friend WithEvents detailPanel As System.Windows.Forms.Panel
    Friend WithEvents durationLabel As System.Windows.Forms.Label
    Friend WithEvents durationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents filterActiveRadio As System.Windows.Forms.RadioButton
    Friend WithEvents filterAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents filterLabel As System.Windows.Forms.Label
    Friend WithEvents filterPanel As System.Windows.Forms.Panel
    Friend WithEvents footerPanel As System.Windows.Forms.Panel
    Friend WithEvents headerPanel As System.Windows.Forms.Panel
    Friend WithEvents lblCampoAniosEscolar As System.Windows.Forms.Label
    Friend WithEvents lblCampoAniosEscolaresDisponibles As System.Windows.Forms.Label
    Friend WithEvents lblCampoCampo As System.Windows.Forms.Label
    Friend WithEvents lblCampoClaveCampo As System.Windows.Forms.Label
    Friend WithEvents lblCampoDescripcion As System.Windows.Forms.Label
    Friend WithEvents lblCampoMultiModal As System.Windows.Forms.Label
    Friend WithEvents lblCampoNivelEducativo As System.Windows.Forms.Label
    Friend WithEvents lblCampoOrden As System.Windows.Forms.Label
    Friend WithEvents lblCampoTipo As System.Windows.Forms.Label
    Friend WithEvents lblEstado As System.Windows.Forms.Label
    Friend WithEvents lblGradoEscala As System.Windows.Forms.Label
    Friend WithEvents lblGradoResumen As System.Windows.Forms.Label
    Friend WithEvents lblIdAlterno As System.Windows.Forms.Label
    Friend WithEvents lblPropositosCAmbito As System.Windows.Forms.Label
    Friend WithEvents lblPropositosCClaveAlternativa As System.Windows.Forms.Label
    Friend WithEvents lblPropositosCDescripcionA As System.Windows.Forms.Label
    Friend WithEvents lblPropositosCRubroEvaluacion As System.Windows.Forms.Label
    Friend WithEvents lblPropositosCSugerencia As System.Windows.Forms.Label
    Friend WithEvents lblPropositosCTexto As System.Windows.Forms.Label
    Friend WithEvents lblPropositosCTipoAlternativa As System.Windows.Forms.Label
    Friend WithEvents lvwActEstado As System.Windows.Forms.ListView
    Friend WithEvents lvwCampoAniosEscolares As System.Windows.Forms.ListView
    Friend WithEvents lvwCampoMultimodal As System.Windows.Forms.ListView
    Friend WithEvents lvwCampoNivelEducativo As System.Windows.Forms.ListView
    Friend WithEvents lvwCamposTema As System.Windows.Forms.ListView
    Friend WithEvents lvwGradoResumen As System.Windows.Forms.ListView
    Friend WithEvents lvwPropositosCAlternativas As System.Windows.Forms.ListView
    Friend WithEvents lvwPropositosCRubroEvaluacion As System.Windows.Forms.ListView
    Friend WithEvents lvwPropositosCSugerencia As System.Windows.Forms.ListView
    Friend WithEvents mnuCampoMultimodal As System.Windows.Forms.Panel
    Friend WithEvents nameLabel As System.Windows.Forms.Label
    Friend WithEvents nameLabel2 As System.Windows.Forms.Label
    Friend WithEvents nameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents noteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents optCampoCampo As System.Windows.Forms.RadioButton
    Friend WithEvents optCampoContenido As System.Windows.Forms.RadioButton
    Friend WithEvents optCampoLibro As System.Windows.Forms.RadioButton
    Friend WithEvents optCampoNivel As System.Windows.Forms.RadioButton
    Friend WithEvents optCampoOrden As System.Windows.Forms.RadioButton
    Friend WithEvents optCamposRef As System.Windows.Forms.RadioButton
    Friend WithEvents optPropositosCOpcionCampo As System.Windows.Forms.RadioButton
    Friend WithEvents optPropositosCOpcionContenido As System.Windows.Forms.RadioButton
    Friend WithEvents optionsList As System.Windows.Forms.ListBox
    Friend WithEvents optionsPanel As System.Windows.Forms.Panel
    Friend WithEvents pnPropositosCAmbito As System.Windows.Forms.Panel
    Friend WithEvents pnlActividadEstado As System.Windows.Forms.Panel
    Friend WithEvents pnlActividadFiltro As System.Windows.Forms.Panel
    Friend WithEvents pnlAmbitos As System.Windows.Forms.Panel
    Friend WithEvents pnlCampoAmbito As System.Windows.Forms.Panel
    Friend WithEvents pnlCampoContenedor As System.Windows.Forms.Panel
    Friend WithEvents pnlContenidoCampo As System.Windows.Forms.Panel
    Friend WithEvents pnlLibro As System.Windows.Forms.Panel
    Friend WithEvents pnlPropositosC As System.Windows.Forms.Panel
    Friend WithEvents pnlPropositosCCanales As System.Windows.Forms.Panel
    Friend WithEvents pnlSuperior As System.Windows.Forms.Panel
    Friend WithEvents pnlSuperiorLinea1 As System.Windows.Forms.Panel
    Friend WithEvents primaryButton As System.Windows.Forms.Button
    Friend WithEvents rangeDailyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents rangeLabel As System.Windows.Forms.Label
    Friend WithEvents rangePanel As System.Windows.Forms.Panel
    Friend WithEvents rangeWeeklyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents refreshButton As System.Windows.Forms.Button
    Friend WithEvents reminderCheck As System.Windows.Forms.CheckBox
    Friend WithEvents reminderColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents reminderList As System.Windows.Forms.ListView
    Friend WithEvents reportPanel As System.Windows.Forms.Panel
    Friend WithEvents reportViewer As DrataLor.ocxHTML
    Friend WithEvents saveButton As System.Windows.Forms.Button
    Friend WithEvents searchLabel As System.Windows.Forms.Label
    Friend WithEvents searchPanel As System.Windows.Forms.Panel
    Friend WithEvents searchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents sortAscRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sortDescRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sortLabel As System.Windows.Forms.Label
    Friend WithEvents statusLabel As System.Windows.Forms.Label
    Friend WithEvents summaryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents summaryPanel As System.Windows.Forms.Panel
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents toolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents toolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents txtCampoClaveCampo As System.Windows.Forms.TextBox
    Friend WithEvents txtCampoJustificacion As System.Windows.Forms.TextBox
    Friend WithEvents txtCampoTipo As System.Windows.Forms.TextBox
    Friend WithEvents txtIdAlterno As System.Windows.Forms.TextBox
    Friend WithEvents txtPropositosCDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtPropositosCTexto As System.Windows.Forms.TextBox
    ' Where no control of the designer stands behind an accessor, it holds a control of the type its callers use.
    Friend _animationList As New System.Windows.Forms.ListView
    Friend Function GetAnimationList() As System.Windows.Forms.ListView
        Return _animationList
    End Function
    Friend _announcementImageList As New System.Windows.Forms.ListView
    Friend Function GetAnnouncementImageList() As System.Windows.Forms.ListView
        Return _announcementImageList
    End Function
    Friend _answerList As New System.Windows.Forms.ListView
    Friend Function GetAnswerList() As System.Windows.Forms.ListView
        Return _answerList
    End Function
    Friend Function GetBehaviorsList() As System.Windows.Forms.ListView
        Return lvwCamposTema
    End Function
    Friend _choiceImageList As New System.Windows.Forms.ListView
    Friend Function GetChoiceImageList() As System.Windows.Forms.ListView
        Return _choiceImageList
    End Function
    Friend _choiceLayerList As New System.Windows.Forms.ListView
    Friend Function GetChoiceLayerList() As System.Windows.Forms.ListView
        Return _choiceLayerList
    End Function
    Friend _choiceObjectList As New System.Windows.Forms.ListView
    Friend Function GetChoiceObjectList() As System.Windows.Forms.ListView
        Return _choiceObjectList
    End Function
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return pnlSuperior
    End Function
    Friend _crosswordTextBox As New System.Windows.Forms.TextBox
    Friend Function GetCrosswordTextBox() As System.Windows.Forms.TextBox
        Return _crosswordTextBox
    End Function
    Friend Function GetDescriptionText() As System.Windows.Forms.TextBox
        Return descriptionText
    End Function
    Friend Function GetDetailList() As System.Windows.Forms.ListView
        Return detailList
    End Function
    Friend _directionList As New System.Windows.Forms.ListView
    Friend Function GetDirectionList() As System.Windows.Forms.ListView
        Return _directionList
    End Function
    Friend _downloadCheck As New System.Windows.Forms.CheckBox
    Friend Function GetDownloadCheck() As System.Windows.Forms.CheckBox
        Return _downloadCheck
    End Function
    Friend Function GetDurationTextBox() As System.Windows.Forms.TextBox
        Return durationTextBox
    End Function
    Friend Function GetElementTypesList() As System.Windows.Forms.ListView
        Return lvwGradoResumen
    End Function
    Friend Function GetElementsList() As System.Windows.Forms.ListView
        Return lvwCampoAniosEscolares
    End Function
    Friend Function GetExpressionERCheck() As System.Windows.Forms.CheckBox
        Return chkGrado1
    End Function
    Friend Function GetExpressionESCheck() As System.Windows.Forms.CheckBox
        Return chkGrado2
    End Function
    Friend Function GetExpressionSCheck() As System.Windows.Forms.CheckBox
        Return chkGrado3
    End Function
    Friend Function GetExpressionSSCheck() As System.Windows.Forms.CheckBox
        Return chkGrado4
    End Function
    Friend _fallingWordsImageList As New System.Windows.Forms.ListView
    Friend Function GetFallingWordsImageList() As System.Windows.Forms.ListView
        Return _fallingWordsImageList
    End Function
    Friend _fallingWordsList As New System.Windows.Forms.ListView
    Friend Function GetFallingWordsList() As System.Windows.Forms.ListView
        Return _fallingWordsList
    End Function
    Friend _figureTypeList As New System.Windows.Forms.ListView
    Friend Function GetFigureTypeList() As System.Windows.Forms.ListView
        Return _figureTypeList
    End Function
    Friend _fileNameTextBox As New System.Windows.Forms.TextBox
    Friend Function GetFileNameTextBox() As System.Windows.Forms.TextBox
        Return _fileNameTextBox
    End Function
    Friend _flashMessageList As New System.Windows.Forms.ListView
    Friend Function GetFlashMessageList() As System.Windows.Forms.ListView
        Return _flashMessageList
    End Function
    Friend Function GetGridList() As System.Windows.Forms.ListView
        Return lvwCampoMultimodal
    End Function
    Friend Function GetItemsList() As System.Windows.Forms.ListView
        Return itemsList
    End Function
    Friend _layerList As New System.Windows.Forms.ListView
    Friend Function GetLayerList() As System.Windows.Forms.ListView
        Return _layerList
    End Function
    Friend _lettersList As New System.Windows.Forms.ListView
    Friend Function GetLettersList() As System.Windows.Forms.ListView
        Return _lettersList
    End Function
    Friend Function GetNoteTextBox() As System.Windows.Forms.TextBox
        Return noteTextBox
    End Function
    Friend Function GetOptionsList() As System.Windows.Forms.ListBox
        Return optionsList
    End Function
    Friend Function GetPrimaryButton() As System.Windows.Forms.Button
        Return primaryButton
    End Function
    Friend Function GetProcessesList() As System.Windows.Forms.ListView
        Return lvwPropositosCAlternativas
    End Function
    Friend _puzzleList As New System.Windows.Forms.ListView
    Friend Function GetPuzzleList() As System.Windows.Forms.ListView
        Return _puzzleList
    End Function
    Friend _readTextBox As New System.Windows.Forms.TextBox
    Friend Function GetReadTextBox() As System.Windows.Forms.TextBox
        Return _readTextBox
    End Function
    Friend _readTextCheck As New System.Windows.Forms.CheckBox
    Friend Function GetReadTextCheck() As System.Windows.Forms.CheckBox
        Return _readTextCheck
    End Function
    Friend Function GetRegistersList() As System.Windows.Forms.ListView
        Return lvwPropositosCRubroEvaluacion
    End Function
    Friend Function GetReminderList() As System.Windows.Forms.ListView
        Return reminderList
    End Function
    Friend Function GetReportViewer() As DrataLor.ocxHTML
        Return reportViewer
    End Function
    Friend _sequenceObjectList As New System.Windows.Forms.ListView
    Friend Function GetSequenceObjectList() As System.Windows.Forms.ListView
        Return _sequenceObjectList
    End Function
    Friend _shapeSegmentList As New System.Windows.Forms.ListView
    Friend Function GetShapeSegmentList() As System.Windows.Forms.ListView
        Return _shapeSegmentList
    End Function
    Friend Function GetStatesList() As System.Windows.Forms.ListView
        Return lvwPropositosCSugerencia
    End Function
    Friend Function GetSummaryCheck() As System.Windows.Forms.CheckBox
        Return summaryCheck
    End Function
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return summaryPanel
    End Function
    Friend _templateList As New System.Windows.Forms.ListView
    Friend Function GetTemplateList() As System.Windows.Forms.ListView
        Return _templateList
    End Function
    Friend Function GetTitleTextBox() As System.Windows.Forms.TextBox
        Return txtIdAlterno
    End Function
    Friend Function GetToolbar() As DrataLor.ocxHTML
        Return reportViewer
    End Function
    Friend _trueFalseList As New System.Windows.Forms.ListView
    Friend Function GetTrueFalseList() As System.Windows.Forms.ListView
        Return _trueFalseList
    End Function
    Friend Function GetTypeList() As System.Windows.Forms.ListView
        Return activityList
    End Function
    Friend Shadows WithEvents cancelButton As System.Windows.Forms.Button
    ' Plain panels of the activity types whose controls no panel of the layout holds.
    Friend _panelVestido As New System.Windows.Forms.Panel
    Friend _panelElejirAcertado As New System.Windows.Forms.Panel
    Friend _panelVerdaderoFalso As New System.Windows.Forms.Panel
    Friend _panelPuzzleLetras As New System.Windows.Forms.Panel
    Friend _panelOrdenar As New System.Windows.Forms.Panel
    Friend _panelEleccionMultiple As New System.Windows.Forms.Panel
    Friend _panelPalabrasCaidas As New System.Windows.Forms.Panel
    Friend _panelContenidos As New System.Windows.Forms.Panel
    Friend _panelArmarSecuencia As New System.Windows.Forms.Panel
    Friend _panelFigurasGeometricas As New System.Windows.Forms.Panel
    Friend _panelComponerAnimacion As New System.Windows.Forms.Panel
    Friend _panelFigurasActividades As New System.Windows.Forms.Panel
    Friend picFicha As New System.Windows.Forms.PictureBox
    Friend Function txtNombre() As System.Windows.Forms.TextBox
        Return txtIdAlterno
    End Function
    Friend Function ctrNombre() As System.Windows.Forms.TextBox
        Return txtIdAlterno
    End Function
    Private _ctrReferencia As New System.Windows.Forms.TextBox
    Friend Function ctrReferencia() As System.Windows.Forms.TextBox
        Return _ctrReferencia
    End Function
    Private WithEvents _ctrMensualidad As New System.Windows.Forms.CheckBox
    Friend Function ctrMensualidad() As System.Windows.Forms.CheckBox
        Return _ctrMensualidad
    End Function
    Private WithEvents _ctrMensualizable As New System.Windows.Forms.CheckBox
    Friend Function ctrMensualizable() As System.Windows.Forms.CheckBox
        Return _ctrMensualizable
    End Function
    Private WithEvents _ctrComercializable As New System.Windows.Forms.CheckBox
    Friend Function ctrComercializable() As System.Windows.Forms.CheckBox
        Return _ctrComercializable
    End Function
    Friend Function ctrSerieEspecial() As System.Windows.Forms.CheckBox
        Return summaryCheck
    End Function
    Friend Function cmbElemento1() As System.Windows.Forms.ListView
        Return lvwCampoAniosEscolares
    End Function
    Friend Function cmbElemento2() As System.Windows.Forms.ListView
        Return lvwCampoMultimodal
    End Function
    Friend Function cmbElemento3() As System.Windows.Forms.ListView
        Return lvwGradoResumen
    End Function
    Friend Function cmbElemento5() As System.Windows.Forms.ListView
        Return lvwPropositosCRubroEvaluacion
    End Function
    Friend Function cmbElemento6() As System.Windows.Forms.ListView
        Return lvwPropositosCSugerencia
    End Function
    Friend Function cmbElemento7() As System.Windows.Forms.ListView
        Return lvwPropositosCAlternativas
    End Function
    Friend Function cmbElemento8() As System.Windows.Forms.ListView
        Return lvwCamposTema
    End Function
    Friend Function cmbCuenta11() As System.Windows.Forms.ListView
        Return lvwActEstado
    End Function
    Friend Function cmbCuenta12() As System.Windows.Forms.ListView
        Return activityList
    End Function
    Friend Function cmbValor9() As System.Windows.Forms.ListView
        Return lvwCampoNivelEducativo
    End Function
End Class
