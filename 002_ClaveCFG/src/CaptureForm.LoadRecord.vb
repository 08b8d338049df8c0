' Fills the capture control for one record. It stores the ids and workflow it is given, and shows
' a set of panels chosen by object type. It then either puts default values in the fields for a
' new record, or reads the stored record and its related rows from the database into captures and
' lists. _endTicks, set from idKardex, chooses between the new-record and stored-record paths.
' _parentId carries state across calls: it is generated partway through each call and used at the
' start of the next. After loading, required fields are read, the check-changed handler is told
' the active check state, and _forceEnabled may hide panels for two object types.
Option Strict On
Option Explicit On

Imports DrataLor
Imports DrataLor.Estructuras

Imports objCaptura

Partial Friend NotInheritable Class CaptureForm
    Inherits UserControl

#Region "Configuración para Actualizar"
    ''' <summary>
    ''' Arguments go into fields whose names don't match them: idObjeto into _elapsedTicks,
    ''' idAnterior into _lastTicks, idKardex into _endTicks and flujo into _currentFlow. A zero
    ''' idKardex takes the new-record path. Any other value must match a stored row, because the
    ''' record query reads Rows(0) without checking the count, and an empty result throws there.
    ''' </summary>
    Public Sub LoadRecord(ByVal tipoObjeto As dcTipoObjeto, ByVal idObjeto As Long, ByVal idAnterior As Long, ByVal idKardex As Long, ByVal flujo As flFlujoTrabajo)
        ' _parentId still holds the number generated by the previous call, so this command runs
        ' with that old value before it is replaced further down. On the first call, or when the
        ' generated number rounded to 0, no command runs.
        If _parentId <> 0 Then
            ' The command text is a decoded fragment followed by the old id as text; the False
            ' argument is passed to Ejecutar as is.
            Call FormManager.Connection.Ejecutar(StringResolver.Decode(-2072546525) & CStr(_parentId), False)
        End If

        ' Clearing happens before any field is assigned, so values shown for the previous record
        ' are not mixed into this one.
        Call FormManager.Functions.LimpiarVentana(Me)

        ' _elapsedTicks holds the object id despite its name. It keys the RegistroPersonalNomina
        ' query and the required-fields call near the end.
        _elapsedTicks = idObjeto
        ObjectType = tipoObjeto
        ' InitializeReportControls runs after ObjectType is set but before _endTicks, _lastTicks
        ' and _currentFlow are assigned. At that moment those three still hold whatever the
        ' previous call left in them.
        InitializeReportControls()
        ' _endTicks holds idKardex. It is both the switch between the new and stored paths and the
        ' key for every related-rows query below.
        _endTicks = idKardex
        _lastTicks = idAnterior
        ' _currentFlow is read by several cases below and again when deciding whether the
        ' personnel box is read from the stored record.
        _currentFlow = flujo

        ' Each case shows a fixed set of panels for its object type; a type not listed here gets
        ' no panel shown by this block. Within a case the calls run top to bottom, so moving a
        ' call changes the order in which the panels receive it.
        Select Case ObjectType
            ' Configuraciones is the only case that shows the settings panel.
            Case dcTipoObjeto.Configuraciones
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetSettingsPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            Case dcTipoObjeto.ConceptoNomina
                ' For ConceptoNomina the external panel appears only in the Captura_Externa flow;
                ' in other flows this code does not show it.
                If _currentFlow = flFlujoTrabajo.Captura_Externa Then
                    ShowAndBringToFront(GetExternalPanel())
                End If
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetActivityPanel())
                ShowAndBringToFront(GetEffectsPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            ' ActividadConfigurable uses the flow in three ways. Captura_Externa adds the external
            ' panel, the effects panel and the confirm check. Captura_Directa adds the direct
            ' panel. Any other flow gets none of these.
            Case dcTipoObjeto.ActividadConfigurable
                If _currentFlow = flFlujoTrabajo.Captura_Externa Then
                    ShowAndBringToFront(GetExternalPanel())
                End If
                If _currentFlow = flFlujoTrabajo.Captura_Directa Then
                    ShowAndBringToFront(GetDirectPanel())
                End If
                ShowAndBringToFront(GetFirstPanel())
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                If _currentFlow = flFlujoTrabajo.Captura_Externa Then
                    ShowAndBringToFront(GetEffectsPanel())
                End If
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                If _currentFlow = flFlujoTrabajo.Captura_Externa Then
                    GetConfirmCheck().Show()
                End If
            ' FuncionNomina always shows the external panel, whatever the flow, unlike
            ' ConceptoNomina and ActividadConfigurable.
            Case dcTipoObjeto.FuncionNomina
                ShowAndBringToFront(GetExternalPanel())
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            ' CapturaParaFuncionesNomina always shows the direct panel, whatever the flow.
            Case dcTipoObjeto.CapturaParaFuncionesNomina
                ShowAndBringToFront(GetDirectPanel())
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            ' RegistroPersonalNomina is the one case that queries the database while choosing
            ' panels. It keys the query with _elapsedTicks, which holds idObjeto. The query must
            ' return at least one row, or Rows(0) throws.
            Case dcTipoObjeto.RegistroPersonalNomina
                Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546553) & CStr(_elapsedTicks), True)
                    ' The period panel and date label are shown only when the first row's decoded
                    ' column, read with CLng, is above 0; for example 0 or -1 leaves both hidden.
                    If CLng(tabla.Rows(0)(StringResolver.Decode(-2072625316))) > 0 Then
                        ShowAndBringToFront(GetPeriodPanel())
                        GetDateLabel().Show()
                    End If
                End Using
                ShowAndBringToFront(GetPersonnelPanel())
                ShowAndBringToFront(GetPositionPanel())
                ShowAndBringToFront(GetAssignmentPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            Case dcTipoObjeto.ConceptosRegistroPersonalNomina
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                ' Several cases lock the same two columns of the active capture to NoEditable.
                ' These are the columns the line loop further down fills with the joined
                ' description and the integer value, so users see them but can't edit them.
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549484)) = Captura.celEditable.NoEditable
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549500)) = Captura.celEditable.NoEditable
            ' EmpleadosNoFuncionNomina shows the left, toolbar, right and summary panels along
            ' with the direct panel, and no period panel.
            Case dcTipoObjeto.EmpleadosNoFuncionNomina
                ShowAndBringToFront(GetDirectPanel())
                ShowAndBringToFront(GetLeftPanel())
                ShowAndBringToFront(GetToolbarPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                ShowAndBringToFront(GetRightPanel())
                ShowAndBringToFront(GetSummaryPanel())
            Case dcTipoObjeto.ConceptosDeFuncionNomina
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549484)) = Captura.celEditable.NoEditable
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549500)) = Captura.celEditable.NoEditable
            Case dcTipoObjeto.CatalogoFuncionesNomina
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            Case dcTipoObjeto.CatalogoPuestos
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            ' PlantillaNomina is the only case that shows the list panel. Its external panel
            ' depends on Captura_Externa, as in ConceptoNomina.
            Case dcTipoObjeto.PlantillaNomina
                If _currentFlow = flFlujoTrabajo.Captura_Externa Then
                    ShowAndBringToFront(GetExternalPanel())
                End If
                ShowAndBringToFront(GetListPanel())
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549484)) = Captura.celEditable.NoEditable
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549500)) = Captura.celEditable.NoEditable
            Case dcTipoObjeto.ConceptosPlantillaNomina
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549484)) = Captura.celEditable.NoEditable
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549500)) = Captura.celEditable.NoEditable
            ' ConceptosActividadConfigurable shows its header with a plain Show rather than
            ' ShowAndBringToFront. It adds the audit panel only while SessionManager.EnableAudit
            ' is true, whereas EfectosActividadConfigurable below always shows it.
            Case dcTipoObjeto.ConceptosActividadConfigurable
                GetHeaderPanel().Show()
                ShowAndBringToFront(GetLeftPanel())
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetPeriodPanel())
                If SessionManager.EnableAudit Then
                    ShowAndBringToFront(GetAuditPanel())
                End If
                ShowAndBringToFront(GetDetailPanel())
                ' The button and options panels shown here, together with the audit panel and the
                ' enabled check, are hidden again at the end when _forceEnabled is true.
                ShowAndBringToFront(GetButtonPanel())
                ShowAndBringToFront(GetOptionsPanel())
                ShowAndBringToFront(GetConceptsPanel())
                ShowAndBringToFront(GetEffectsPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                ShowAndBringToFront(GetRightPanel())
                ShowAndBringToFront(GetSummaryPanel())
            ' EfectosActividadConfigurable shows its footer with a plain Show and, unlike the
            ' concepts case above, has no general panel.
            Case dcTipoObjeto.EfectosActividadConfigurable
                GetFooterPanel().Show()
                ShowAndBringToFront(GetLeftPanel())
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetAuditPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetEffectsPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                ShowAndBringToFront(GetRightPanel())
                ShowAndBringToFront(GetSummaryPanel())
            ' ValidacionActividadConfigurable is the only case that shows the validation panel.
            Case dcTipoObjeto.ValidacionActividadConfigurable
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetValidationPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetEffectsPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            ' The top panel depends only on SessionManager.GracePeriod being greater than 4, so a
            ' value of exactly 4 leaves it hidden. The check and totals panels shown below are
            ' hidden again at the end when _forceEnabled is true.
            Case dcTipoObjeto.VerificarRemuneraciones
                If SessionManager.GracePeriod > 4 Then
                    ShowAndBringToFront(GetTopPanel())
                End If
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetCheckPanel())
                ShowAndBringToFront(GetTotalsPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549484)) = Captura.celEditable.NoEditable
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549500)) = Captura.celEditable.NoEditable
            ' VerificarConceptos is the only case that shows the verification panel, and it locks
            ' the same two capture columns as VerificarRemuneraciones.
            Case dcTipoObjeto.VerificarConceptos
                ShowAndBringToFront(GetGeneralPanel())
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetVerificationPanel())
                ShowAndBringToFront(GetTotalsPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549484)) = Captura.celEditable.NoEditable
                GetActiveCapture().ColumnaEditable(StringResolver.Decode(-2072549500)) = Captura.celEditable.NoEditable
            ' CatalogoGeneral shows only the catalog, notes and documents panels, the smallest set
            ' in this block.
            Case dcTipoObjeto.CatalogoGeneral
                ShowAndBringToFront(GetCatalogPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            ' The three tabulator cases and the catalog cases for functions and positions all show
            ' the same four panels: period, detail, notes and documents.
            Case dcTipoObjeto.TabuladorEscalafonario
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            Case dcTipoObjeto.TabuladorSueldos
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
            Case dcTipoObjeto.TabuladorPrestaciones
                ShowAndBringToFront(GetPeriodPanel())
                ShowAndBringToFront(GetDetailPanel())
                ShowAndBringToFront(GetNotesPanel())
                ShowAndBringToFront(GetDocumentsPanel())
        End Select

        ' Rnd(-1) resets the generator to a fixed sequence, and Randomize then seeds it from the
        ' current millisecond. The number drawn next therefore depends only on a value from 0 to
        ' 999.
        Rnd(-1)
        Randomize(Now.Millisecond)
        ' Rnd returns a Single in [0, 1), so the product lies in [0, 5000000), and CLng rounds it
        ' to a whole number from 0 to 5000000; for example 0.25 gives 1250000. The value is kept
        ' for the command at the start of the next call.
        _parentId = CLng(5000000 * Rnd())
        ' LoadGridRows runs after _parentId is replaced and before any record data is read or any
        ' default is set.
        Call LoadGridRows()

        ' A zero _endTicks means there is no stored record. Each field below gets a default, and
        ' no related rows are queried, so the captures and lists are not filled by this method.
        If _endTicks = 0 Then
            GetActiveCheck().Checked = True
            GetValueBox().Text = StringResolver.Decode(-2072546484)
            ' A Tag of 0 on the schedule and personnel boxes matches the stored path, where a 0 id
            ' also shows the system text rather than a formatted one.
            GetScheduleBox().Tag = 0
            GetScheduleBox().Text = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16)
            GetPersonnelBox().Tag = 0
            GetPersonnelBox().Text = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16)
            GetCatalogPicker().CodigoFiscal = String.Empty
            GetSecondCatalogPicker().CodigoFiscal = String.Empty
            _forceEnabled = False
        Else
            ' Rows(0) is read without a count check, so a nonzero _endTicks with no matching row
            ' throws here. Each CStr, CByte and CLng below also throws on a DBNull column.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546489) & CStr(_endTicks), True)
                With tabla.Rows(0)
                    GetCatalogPicker().CodigoFiscal = CStr(.Item(StringResolver.Decode(-2072579566)))
                    GetSecondCatalogPicker().CodigoFiscal = CStr(.Item(StringResolver.Decode(-2072591160)))
                    ' Only a stored byte of exactly 1 checks the box. 0, or any other value from 0
                    ' to 255, leaves it unchecked, and CByte throws outside that range.
                    GetActiveCheck().Checked = (CByte(.Item(StringResolver.Decode(-2072614497))) = 1)
                    ' CargarCamposVentana receives the whole table and _fieldCells, so the
                    ' window's remaining fields are filled by that call rather than one by one
                    ' here.
                    Call FormManager.Connection.CargarCamposVentana(Me, _fieldCells, tabla, StringResolver.Decode(-2072546406), False)
                    ' The id goes into Tag and also picks the displayed text: 0 shows the system
                    ' text, and any other id is formatted through MostrarFormatoImpresion.
                    GetScheduleBox().Tag = CLng(.Item(StringResolver.Decode(-2072546409)))
                    If CLng(.Item(StringResolver.Decode(-2072546409))) = 0 Then
                        GetScheduleBox().Text = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16)
                    Else
                        GetScheduleBox().Text = FormManager.Variables.MostrarFormatoImpresion(FormManager.Connection, CLng(.Item(StringResolver.Decode(-2072546409))))
                    End If
                    ' The personnel box is read from the record only for ConceptoNomina in the
                    ' Captura_Por_Actividad or Captura_Desde_Plantilla flows; in every other case
                    ' this path leaves it untouched. And and Or don't short-circuit, but every
                    ' operand is a plain comparison, so evaluating them all has no side effects.
                    If ObjectType = dcTipoObjeto.ConceptoNomina And (_currentFlow = flFlujoTrabajo.Captura_Por_Actividad Or _currentFlow = flFlujoTrabajo.Captura_Desde_Plantilla) Then
                        GetPersonnelBox().Tag = CLng(.Item(StringResolver.Decode(-2072603820)))
                        If CLng(.Item(StringResolver.Decode(-2072603820))) = 0 Then
                            GetPersonnelBox().Text = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16)
                        Else
                            GetPersonnelBox().Text = FormManager.Variables.MostrarFormatoImpresion(FormManager.Connection, CLng(.Item(StringResolver.Decode(-2072603820))))
                        End If
                    End If

                    ' _forceEnabled is read from the stored record here. For a new record
                    ' (_endTicks = 0) it is set to False, and that value decides the hiding at the
                    ' end of this method.
                    _forceEnabled = (CByte(.Item(StringResolver.Decode(-2072637979))) = 1)

                    ' The series box is filled only when the connection reports SerieEspecial;
                    ' otherwise this method doesn't set it.
                    If FormManager.Connection.SerieEspecial Then
                        GetSeriesBox().Text = CStr(.Item(StringResolver.Decode(-2072621470)))
                    End If
                End With
            End Using

            ' The query text is built from decoded fragments, with _endTicks and the literal
            ' numbers 11, 12 and 14 joined in as text. The queries that follow reuse this pattern
            ' with different numbers. Each returned row becomes one line in the active capture.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546431) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(12) & StringResolver.Decode(-2072622722) & CStr(14) & StringResolver.Decode(-2072622750), True)
                ' Dibujar is set to False before lines are added and back to True after the loop.
                ' The reset is not in a Finally, so it happens only when the loop completes
                ' without an exception.
                GetActiveCapture().Dibujar = False
                For Each fila As DataRow In tabla.Rows
                    ' The row's id is the line key. The other arguments are always False, Nothing,
                    ' False and 0 for every line this method adds.
                    Dim linea As Captura.capLinea = GetActiveCapture().AgregarLinea(CLng(fila(StringResolver.Decode(-2072622661))), False, Nothing, False, 0)
                    With linea
                        ' A negative id selects a built-in configuration label: it is negated and
                        ' passed as a byte, so -3 becomes 3, and ids below -255 overflow CByte and
                        ' throw. A zero or positive id shows the row's stored text passed through
                        ' SessionManager.DecodeText.
                        If CLng(fila(StringResolver.Decode(-2072622661))) < 0 Then
                            .Valor(StringResolver.Decode(-2072625737)) = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CInt(fila(StringResolver.Decode(-2072622661)))))
                        Else
                            .Valor(StringResolver.Decode(-2072625737)) = SessionManager.DecodeText(CStr(fila(StringResolver.Decode(-2072623971))))
                        End If
                        If Not fila.IsNull(StringResolver.Decode(-2072614519)) Then
                            ' When the first column is not null, the shown text is that column, a
                            ' decoded separator and a second column joined together. When it is
                            ' null, the system text is shown instead. Adicional below gets the
                            ' numeric id in both cases.
                            .Valor(StringResolver.Decode(-2072549484)) = CStr(fila(StringResolver.Decode(-2072614519))) & StringResolver.Decode(-2072597234) & CStr(fila(StringResolver.Decode(-2072614497)))
                        Else
                            .Valor(StringResolver.Decode(-2072549484)) = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 40)
                        End If
                        .Adicional(StringResolver.Decode(-2072549484)) = CLng(fila(StringResolver.Decode(-2072623175)))
                        .Valor(StringResolver.Decode(-2072549500)) = CInt(fila(StringResolver.Decode(-2072623077)))
                    End With
                    linea = Nothing
                Next
                GetActiveCapture().Dibujar = True
            End Using

            ' Each row becomes a ListViewItem. Its Text is a column, its Tag the numeric id, and
            ' its Name a decoded prefix plus the id, so items can be found by key in the
            ' ListView's Items collection. This pattern repeats for each list that follows.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(5) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                        ' The subitem shows the activity type text that MostrarTipoActividad
                        ' returns for the row's integer type column.
                        .SubItems.Add(FormManager.Variables.MostrarTipoActividad(CInt(fila(StringResolver.Decode(-2072616119)))))
                    End With
                    GetActivityList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            ' The hours capture stores the integer value unchanged, unlike the two captures filled
            ' further down, which divide it by 60.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556260) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(12) & StringResolver.Decode(-2072622722) & CStr(3) & StringResolver.Decode(-2072622750), True)
                GetHoursCapture().Dibujar = False
                For Each fila As DataRow In tabla.Rows
                    With GetHoursCapture().AgregarLinea(CLng(fila(StringResolver.Decode(-2072622661))), False, Nothing, False, 0)
                        If CLng(fila(StringResolver.Decode(-2072622661))) < 0 Then
                            .Valor(StringResolver.Decode(-2072625737)) = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CInt(fila(StringResolver.Decode(-2072622661)))))
                        Else
                            .Valor(StringResolver.Decode(-2072625737)) = SessionManager.DecodeText(CStr(fila(StringResolver.Decode(-2072623971))))
                        End If
                        .Valor(StringResolver.Decode(-2072546504)) = CInt(fila(StringResolver.Decode(-2072623077)))
                    End With
                Next
                GetHoursCapture().Dibujar = True
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556260) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(12) & StringResolver.Decode(-2072622722) & CStr(47) & StringResolver.Decode(-2072622750), True)
                GetLastCapture().Dibujar = False
                For Each fila As DataRow In tabla.Rows
                    With GetLastCapture().AgregarLinea(CLng(fila(StringResolver.Decode(-2072622661))), False, Nothing, False, 0)
                        If CLng(fila(StringResolver.Decode(-2072622661))) < 0 Then
                            .Valor(StringResolver.Decode(-2072625737)) = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CInt(fila(StringResolver.Decode(-2072622661)))))
                        Else
                            .Valor(StringResolver.Decode(-2072625737)) = SessionManager.DecodeText(CStr(fila(StringResolver.Decode(-2072623971))))
                        End If
                        ' Dividing an Integer by 60 with / gives a Double, so fractions are kept:
                        ' 90 becomes 1.5 and 45 becomes 0.75, not a rounded whole number.
                        .Valor(StringResolver.Decode(-2072546505)) = CInt(fila(StringResolver.Decode(-2072623077))) / 60
                    End With
                Next
                GetLastCapture().Dibujar = True
            End Using

            ' This loop matches the hours capture but fills the selected capture, uses 53 in the
            ' query, and stores the value without dividing.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556260) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(12) & StringResolver.Decode(-2072622722) & CStr(53) & StringResolver.Decode(-2072622750), True)
                GetSelectedCapture().Dibujar = False
                For Each fila As DataRow In tabla.Rows
                    With GetSelectedCapture().AgregarLinea(CLng(fila(StringResolver.Decode(-2072622661))), False, Nothing, False, 0)
                        If CLng(fila(StringResolver.Decode(-2072622661))) < 0 Then
                            .Valor(StringResolver.Decode(-2072625737)) = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CInt(fila(StringResolver.Decode(-2072622661)))))
                        Else
                            .Valor(StringResolver.Decode(-2072625737)) = SessionManager.DecodeText(CStr(fila(StringResolver.Decode(-2072623971))))
                        End If
                        .Valor(StringResolver.Decode(-2072546504)) = CInt(fila(StringResolver.Decode(-2072623077)))
                    End With
                Next
                GetSelectedCapture().Dibujar = True
            End Using

            ' Like the block with 47, this one divides the stored integer by 60, so 120 shows as 2
            ' and 30 as 0.5.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556260) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(12) & StringResolver.Decode(-2072622722) & CStr(54) & StringResolver.Decode(-2072622750), True)
                GetCaptura().Dibujar = False
                For Each fila As DataRow In tabla.Rows
                    With GetCaptura().AgregarLinea(CLng(fila(StringResolver.Decode(-2072622661))), False, Nothing, False, 0)
                        If CLng(fila(StringResolver.Decode(-2072622661))) < 0 Then
                            .Valor(StringResolver.Decode(-2072625737)) = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CInt(fila(StringResolver.Decode(-2072622661)))))
                        Else
                            .Valor(StringResolver.Decode(-2072625737)) = SessionManager.DecodeText(CStr(fila(StringResolver.Decode(-2072623971))))
                        End If
                        .Valor(StringResolver.Decode(-2072546505)) = CInt(fila(StringResolver.Decode(-2072623077))) / 60
                    End With
                Next
                GetCaptura().Dibujar = True
            End Using

            ' The function and field lists share one query prefix and differ only in the last
            ' number, 16 versus 48. Neither adds a subitem.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556040) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(16) & StringResolver.Decode(-2072622722) & CStr(16) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetFunctionList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556040) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(16) & StringResolver.Decode(-2072622722) & CStr(48) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetFieldList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(17) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetConceptList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            ' The concept, deduction, perception, benefit and contribution lists all share this
            ' prefix with 11 and 9 and differ only in the last number. Only perception, benefit
            ' and contribution add a type subitem.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(23) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetDeductionList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(20) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                        .SubItems.Add(FormManager.Variables.MostrarTipoActividad(CInt(fila(StringResolver.Decode(-2072616119)))))
                    End With
                    GetPerceptionList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(21) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                        .SubItems.Add(FormManager.Variables.MostrarTipoActividad(CInt(fila(StringResolver.Decode(-2072616119)))))
                    End With
                    GetBenefitList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(22) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                        .SubItems.Add(FormManager.Variables.MostrarTipoActividad(CInt(fila(StringResolver.Decode(-2072616119)))))
                    End With
                    GetContributionList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            ' The employee query has a different shape: only _endTicks sits between two decoded
            ' fragments, with no numeric literals.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556439) & CStr(_endTicks) & StringResolver.Decode(-2072556373), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetEmployeeList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(25) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetDocumentList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(26) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetFileList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(27) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        ' Here the subitem is added before Tag and Name are set; the order inside
                        ' the With block doesn't change the resulting item.
                        .SubItems.Add(FormManager.Variables.MostrarTipoActividad(CInt(fila(StringResolver.Decode(-2072616119)))))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                    End With
                    GetEffectList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            ' Template rows get two subitems, both built from the same type column.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546641) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(9) & StringResolver.Decode(-2072622722) & CStr(29) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = CStr(fila(StringResolver.Decode(-2072614497)))
                        .Tag = CLng(fila(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072614484)))
                        .SubItems.Add(FormManager.Variables.MostrarTipoActividad(CInt(fila(StringResolver.Decode(-2072616119)))))
                        .SubItems.Add(FormManager.Variables.MostrarTipoActividad(CInt(fila(StringResolver.Decode(-2072616119)))))
                    End With
                    GetTemplateList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            ' Setting list rows use the line id column for Tag and Name and pass their text
            ' through SessionManager.DecodeText, unlike the other lists, which show the column as
            ' stored.
            Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072617438) & CStr(_endTicks) & StringResolver.Decode(-2072622810) & CStr(11) & StringResolver.Decode(-2072622838) & CStr(13) & StringResolver.Decode(-2072622722) & CStr(35) & StringResolver.Decode(-2072622750), True)
                For Each fila As DataRow In tabla.Rows
                    Dim item As New ListViewItem
                    With item
                        .Text = SessionManager.DecodeText(CStr(fila(StringResolver.Decode(-2072614497))))
                        .Tag = CLng(fila(StringResolver.Decode(-2072622661)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(fila(StringResolver.Decode(-2072622661)))
                    End With
                    GetSettingList().Items.Add(item)
                    item = Nothing
                Next
            End Using

            ' The loop covers whatever rows the record grid holds at this point. Each row's Tag
            ' must be a CaptureGrid or CType throws, and its ItemId keys a separate query, built
            ' with 103, 12 and 45, for that row's lines.
            For Each filaGrid As DataGridViewRow In GetRecordGrid().Rows
                With CType(filaGrid.Tag, CaptureGrid)
                    Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556404) & CStr(.ItemId) & StringResolver.Decode(-2072622810) & CStr(103) & StringResolver.Decode(-2072622838) & CStr(12) & StringResolver.Decode(-2072622722) & CStr(45) & StringResolver.Decode(-2072622750), True)
                        For Each fila As DataRow In tabla.Rows
                            Dim descripcion As String = String.Empty
                            If Not fila.IsNull(StringResolver.Decode(-2072614519)) Then
                                ' This uses the same description rule as the active capture:
                                ' joined columns when present, the system text when null.
                                descripcion = CStr(fila(StringResolver.Decode(-2072614519))) & StringResolver.Decode(-2072597234) & CStr(fila(StringResolver.Decode(-2072614497)))
                            Else
                                descripcion = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 40)
                            End If
                            ' AddLine gets, in order, the id, the decoded text, a separate integer
                            ' column, the description, the numeric id and the integer value. The
                            ' captures filled above don't read that third column.
                            .AddLine(CLng(fila(StringResolver.Decode(-2072622661))), SessionManager.DecodeText(CStr(fila(StringResolver.Decode(-2072623971)))), CInt(fila(StringResolver.Decode(-2072623181))), descripcion, CLng(fila(StringResolver.Decode(-2072623175))), CInt(fila(StringResolver.Decode(-2072623077))))
                        Next
                    End Using
                End With
            Next

            ' Only the first row is selected and redrawn; an empty grid leaves nothing selected.
            If GetRecordGrid().Rows.Count > 0 Then
                GetRecordGrid().Rows(0).Selected = True
                CType(GetRecordGrid().Rows(0).Tag, CaptureGrid).RedrawLines()
            End If
        End If

        'Completar Informacion Requerida
        _isLoaded = True
        ' _isLoaded is True only while LeerCamposRequeridos runs and is set back to False right
        ' after. The call happens on both paths and always passes dcTipoObjeto.KardexNomina with
        ' _elapsedTicks and _endTicks, whatever ObjectType is.
        FormManager.Connection.LeerCamposRequeridos(_elapsedTicks, dcTipoObjeto.KardexNomina, _endTicks, GetRequiredFields())
        _isLoaded = False

        ' The delegate is copied to a local before the null check, so a handler cleared between
        ' the check and the call can't make Invoke fail. It receives the control's Name and the
        ' final check state, which is always True for a new record.
        Dim handler As CheckChangedHandler = _checkChangedHandler
        If handler IsNot Nothing Then
            handler.Invoke(Me.Name, GetActiveCheck().Checked)
        End If

        ' _hasChanges is set to True at the end of every load, new or stored.
        _hasChanges = True
        ' Only two object types react to _forceEnabled; for every other type, and whenever it is
        ' False, the panels stay as the Select Case above left them. For
        ' ConceptosActividadConfigurable this hides the enabled check and the audit, button and
        ' options panels; for VerificarRemuneraciones it hides the check and totals panels.
        If _forceEnabled Then
            Select Case ObjectType
                Case dcTipoObjeto.ConceptosActividadConfigurable
                    GetEnabledCheck().Hide()
                    GetAuditPanel().Hide()
                    GetButtonPanel().Hide()
                    GetOptionsPanel().Hide()
                Case dcTipoObjeto.VerificarRemuneraciones
                    GetCheckPanel().Hide()
                    GetTotalsPanel().Hide()
            End Select
        End If
    End Sub
#End Region

End Class
