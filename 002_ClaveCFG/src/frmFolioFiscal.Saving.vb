' Saves and reloads the folio record shown on this data form, and fills its combo boxes and
' selection dialogs. Control and check-box events mark content 1 as changed in the record list,
' and SaveFolioData writes data only when that mark is set. For content 1 the save runs in a fixed
' order: it adjusts the company's existing row when the record is new, writes the main row, reads
' Indice back from it, and then writes the header rows from ListView1 and the site rows from
' ListView2 under that Indice. Cancelar reloads content 1 through LoadFolio, and FichaClick resets
' the form state before loading.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frmFolioFiscal
    Inherits ClaveCFG.frmDatos

    ''' <summary>
    ''' Writes the data for one content index and returns True on every path that reaches its end.
    ''' Only index 1 has save logic, so any other flagged index writes nothing.
    ''' </summary>
    Private Function SaveFolioData(ByVal contentIndex As Long) As Boolean
        ' If the record list has no change mark for this content, the method returns at once and
        ' the database is not touched.
        If Not GetRecordList().IsFlaggedById(contentIndex) Then Return True
        Select Case contentIndex
            Case 1
                If Nuevo Then
                    ' Single quotes in TextBox1's text are doubled so the value stays inside a SQL
                    ' string literal when it is joined into the query with Empresa.
                    Using lastFolioTable As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072637339) & Empresa & StringResolver.Decode(-2072618239) & GetTextBox1().Text.Replace("'", "''") & StringResolver.Decode(-2072640272), StringResolver.Decode(-2072623920), True, True)
                        If lastFolioTable.Rows.Count > 0 Then
                            For Each row As DataRow In lastFolioTable.Rows
                                ' Every row the query returns takes TextBox3's number minus one,
                                ' so an entry of 500 stores 499. CLng fails if TextBox3 does not
                                ' hold a number.
                                row(StringResolver.Decode(-2072617040)) = CLng(GetTextBox3().Text) - 1L
                                row(StringResolver.Decode(-2072620593)) = 0
                            Next
                        End If
                        ' This save runs before the main row is created, so the adjusted rows are
                        ' written even if a later step fails.
                        FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
                    End Using
                End If
                ' The same query is used for new and existing records. A new record gets a fresh
                ' row, and an existing one uses the first row returned.
                Using folioTable As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072635873) & Indice, StringResolver.Decode(-2072623920), True, True)
                    Dim folioRow As DataRow
                    If Nuevo Then
                        folioRow = folioTable.NewRow
                        folioTable.Rows.Add(folioRow)
                        ' Defaults are applied before the explicit fields, so the Empresa value
                        ' and the 1 set next replace any default in those columns.
                        FormManager.Connection.ValoresPredeterminados(folioTable, folioRow)
                        folioRow(StringResolver.Decode(-2072623281)) = Empresa
                        ' The value 1 set here is read back, as a byte, for the ContenidoBin call
                        ' further down.
                        folioRow(StringResolver.Decode(-2072635821)) = 1
                    Else
                        folioRow = folioTable.Rows(0)
                    End If
                    ' The assignments below run after this call, so for any column both write to,
                    ' the row keeps the later values.
                    FormManager.Connection.GuardarCamposVentana(Me, Campos, folioTable, StringResolver.Decode(-2072635790), False)
                    ' When RadioButton4 or RadioButton5 is checked, the date comes from the picker
                    ' with its time part removed, and two other columns are reset. Otherwise both
                    ' values come from the celValores item selected in ComboBox1.
                    If GetRadioButton4().Checked Or GetRadioButton5().Checked Then
                        Dim periodDate As Date = GetDateTimePicker1().Value
                        folioRow(StringResolver.Decode(-2072632286)) = periodDate.Date
                        folioRow(StringResolver.Decode(-2072620593)) = String.Empty
                        folioRow(StringResolver.Decode(-2072637260)) = 0
                    Else
                        ' If nothing is selected in ComboBox1, SelectedItem is Nothing and reading
                        ' ColN from it fails.
                        folioRow(StringResolver.Decode(-2072620593)) = CType(GetComboBox1().SelectedItem, celValores).ColN(1)
                        folioRow(StringResolver.Decode(-2072632286)) = CDate(CType(GetComboBox1().SelectedItem, celValores).ColN(2))
                    End If
                    If GetCheckBox1().Checked Or GetCheckBox2().Checked Then folioRow(StringResolver.Decode(-2072617040)) = 1000000000
                    folioRow(StringResolver.Decode(-2072623977)) = 1
                    ' The Tag of TextBox8 and TextBox9 must hold something CLng can convert.
                    folioRow(StringResolver.Decode(-2072635793)) = CLng(GetTextBox8().Tag)
                    folioRow(StringResolver.Decode(-2072635815)) = CLng(GetTextBox9().Tag)
                    folioRow(StringResolver.Decode(-2072635827)) = GetContentEditor().ContenidoBin(CByte(folioRow(StringResolver.Decode(-2072635821))))
                    folioRow(StringResolver.Decode(-2072635833)) = _binaryContent
                    folioRow(StringResolver.Decode(-2072637266)) = CType(GetComboBox3().SelectedItem, celValores).Indice
                    ' Indice is read from the row only after Guardar, and the header and site
                    ' queries below depend on that value, so this order must be kept.
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
                    Indice = CLng(folioRow(StringResolver.Decode(-2072614484)))
                    ' Refreshes the form's data list from the saved row. The date column is
                    ' formatted as a date, and the other columns pass through as strings.
                    ActualizarListaDatos(Indice, CStr(folioRow(StringResolver.Decode(-2072614497))), FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072637288), CInt(folioRow(StringResolver.Decode(-2072637304)))), FormManager.Functions.Formato(folioRow(StringResolver.Decode(-2072632286)), tvTipoCampo.Fecha, 0, True, False), CStr(folioRow(StringResolver.Decode(-2072614497))), CStr(folioRow(StringResolver.Decode(-2072623077))), CStr(folioRow(StringResolver.Decode(-2072617040))))
                    folioRow = Nothing
                End Using
                ' Loads the existing header-section memo rows that belong to this Indice and
                ' object type, so they can be matched against ListView1 by Tag.
                Using headerTable As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.FolioFiscal & StringResolver.Decode(-2072623236) & tsSeccion.secEncabezado & StringResolver.Decode(-2072623250) & tsSubTipoObjeto.tsTextoMemo, StringResolver.Decode(-2072623147), True, True)
                    Dim headerRow As DataRow
                    For Each Item As ListViewItem In GetListView1().Items
                        ' The filter is built from the item's Tag. When several rows match, only
                        ' the first one is updated.
                        Dim headerMatches() As DataRow = headerTable.Select(StringResolver.Decode(-2072623280) & CStr(Item.Tag))
                        If headerMatches.Length = 0 Then
                            ' An item with no stored row gets a new row, filled with defaults and
                            ' then with its owner, Tag, object type, subtype and section.
                            headerRow = headerTable.NewRow
                            headerTable.Rows.Add(headerRow)
                            FormManager.Connection.ValoresPredeterminados(headerTable, headerRow)
                            headerRow(StringResolver.Decode(-2072623281)) = Indice
                            headerRow(StringResolver.Decode(-2072622661)) = Item.Tag
                            headerRow(StringResolver.Decode(-2072616119)) = dcTipoObjeto.FolioFiscal
                            headerRow(StringResolver.Decode(-2072623971)) = tsSubTipoObjeto.tsTextoMemo
                            headerRow(StringResolver.Decode(-2072621564)) = tsSeccion.secEncabezado
                        Else
                            headerRow = headerMatches(0)
                        End If
                        ' The order column follows the item's position in the list, so the third
                        ' item stores 3. Rows that already exist are renumbered when items move.
                        headerRow(StringResolver.Decode(-2072623181)) = Item.Index + 1
                        headerRow(StringResolver.Decode(-2072623977)) = 1
                        headerRow = Nothing
                    Next Item
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
                    ' ProcesarEliminados gets the list and the table after the save, together with
                    ' the decoded column names that identify each row.
                    FormManager.Connection.ProcesarEliminados(GetListView1(), headerTable, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
                End Using
                ' Same match, insert and renumber pass as the header block, but for the site
                ' section with single-line subtype rows taken from ListView2.
                Using siteTable As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.FolioFiscal & StringResolver.Decode(-2072623236) & tsSeccion.secSitio & StringResolver.Decode(-2072623250) & tsSubTipoObjeto.tsTextoMonoLinea, StringResolver.Decode(-2072623147), True, True)
                    Dim siteRow As DataRow
                    For Each Item As ListViewItem In GetListView2().Items
                        Dim siteMatches() As DataRow = siteTable.Select(StringResolver.Decode(-2072623280) & CStr(Item.Tag))
                        If siteMatches.Length = 0 Then
                            siteRow = siteTable.NewRow
                            siteTable.Rows.Add(siteRow)
                            FormManager.Connection.ValoresPredeterminados(siteTable, siteRow)
                            siteRow(StringResolver.Decode(-2072623281)) = Indice
                            siteRow(StringResolver.Decode(-2072622661)) = Item.Tag
                            siteRow(StringResolver.Decode(-2072616119)) = dcTipoObjeto.FolioFiscal
                            siteRow(StringResolver.Decode(-2072623971)) = tsSubTipoObjeto.tsTextoMonoLinea
                            siteRow(StringResolver.Decode(-2072621564)) = tsSeccion.secSitio
                        Else
                            siteRow = siteMatches(0)
                        End If
                        siteRow(StringResolver.Decode(-2072623181)) = Item.Index + 1
                        siteRow(StringResolver.Decode(-2072623977)) = 1
                        siteRow = Nothing
                    Next Item
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
                    FormManager.Connection.ProcesarEliminados(GetListView2(), siteTable, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
                End Using
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Initialization order: the base class loads first, then the form state is reset for content
    ''' 0, and TerminarCarga runs last.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        InitializeFormState(0)
        TerminarCarga()
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the state is reset and the folio is loaded, and it is cleared
        ' before the base FichaClick runs.
        Cargando = True
        InitializeFormState(IndiceContenido)
        LoadFolio(IndiceContenido)
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        ' Only content 1 moves focus to TextBox1 and selects its text. The save button is shown
        ' for any index.
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(GetTextBox1(), False)
                GetTextBox1().SelectAll()
        End Select
        MostrarGuardar(True)
    End Sub
    Protected Overrides Sub Cancelar()
        ' Edits are discarded only when content 1 is marked as changed: the content is unlocked
        ' and reloaded from the database. The save button is hidden in every case.
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            LoadFolio(1)
        End If
        MostrarGuardar(False)
    End Sub

    Public Overrides ReadOnly Property Nombre As String
        Get
            Return StringResolver.Decode(-2072637310)
        End Get
    End Property
    Private Sub HandleActivatedEnable(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, chkRendPlazos.CheckedChanged, chkOtrasCuentas.CheckedChanged, chkOtrasDeudas.CheckedChanged, chkOtrosPasivos.CheckedChanged, chkDividendos.CheckedChanged, chkOtroDeposito.CheckedChanged, chkOtrasInversiones.CheckedChanged
        ' Changes made while Activado is False, such as during loading, do not mark the record as
        ' changed.
        If Not Activado Then Exit Sub
        GetRecordList().SetFlaggedById(1, True)
    End Sub
    Private Sub HandleActivatedLoad(sender As Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, rdb_d_Meses.CheckedChanged, rdb_d_Anuales.CheckedChanged, rdb_d_Quincenal.CheckedChanged
        If Not Activado Then Exit Sub
        UpdateControlVisibility()
    End Sub
    ''' <summary>
    ''' Adds one celValores per returned row to ComboBox1, then appends a trailing item with index 0
    ''' and system text 16. The table is disposed in Finally even if adding items fails.
    ''' </summary>
    Private Sub LoadFolioComboItems()
        Dim folioTable As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072637206) & Empresa & StringResolver.Decode(-2072618137), True)
        Try
            Dim previousIndex As Integer = GetComboBox1().SelectedIndex
            With GetComboBox1()
                .BeginUpdate()
                For Each folioRow As DataRow In folioTable.Rows
                    ' The display text joins a column with the row's formatted date. The date is
                    ' also stored separately as a plain string, so CDate can read it back when
                    ' saving.
                    .Items.Add(New celValores(CLng(folioRow(StringResolver.Decode(-2072614484))), CStr(folioRow(StringResolver.Decode(-2072623077))) & StringResolver.Decode(-2072614617) & FormManager.Functions.Formato(folioRow(StringResolver.Decode(-2072623181)), tvTipoCampo.Fecha, 0, True, False), CStr(CDate(folioRow(StringResolver.Decode(-2072623181)))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Next
                .EndUpdate()
                .Items.Add(New celValores(0L, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), FormManager.Functions.Formato(Date.MinValue, tvTipoCampo.Fecha, 0, True, False), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            End With
            ' The earlier selection is restored by position, not by identifier.
            GetComboBox1().SelectedIndex = previousIndex
        Finally
            If folioTable IsNot Nothing Then folioTable.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Clears ComboBox2 and refills it from the company's rows, then appends the same trailing
    ''' index-0 item and restores the previous position.
    ''' </summary>
    Private Sub LoadTypeComboItems()
        Dim typeTable As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072636637) & Empresa & StringResolver.Decode(-2072636571), True)
        Try
            Dim previousIndex As Integer = GetComboBox2().SelectedIndex
            With GetComboBox2()
                .BeginUpdate()
                .Items.Clear()
                For Each typeRow As DataRow In typeTable.Rows
                    .Items.Add(New celValores(CLng(typeRow(StringResolver.Decode(-2072614484))), CStr(typeRow(StringResolver.Decode(-2072621564))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Next
                .EndUpdate()
                .Items.Add(New celValores(0L, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), FormManager.Functions.Formato(Date.MinValue, tvTipoCampo.Fecha, 0, True, False), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            End With
            GetComboBox2().SelectedIndex = previousIndex
        Finally
            If typeTable IsNot Nothing Then typeTable.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Refills ComboBox3 with status entries whose names pass through SessionManager.DecodeText. It
    ''' then adds an index-0 item with system text 28. This combo supplies the Indice stored by the
    ''' save.
    ''' </summary>
    Private Sub LoadStatusComboItems()
        Dim statusTable As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072638547) & Empresa & StringResolver.Decode(-2072637615), True)
        Try
            Dim previousIndex As Integer = GetComboBox3().SelectedIndex
            GetComboBox3().BeginUpdate()
            GetComboBox3().Items.Clear()
            For Each statusRow As DataRow In statusTable.Rows
                GetComboBox3().Items.Add(New celValores(CLng(statusRow(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(statusRow(StringResolver.Decode(-2072614497)))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Next
            GetComboBox3().EndUpdate()
            GetComboBox3().Items.Add(New celValores(0L, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 28), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            GetComboBox3().SelectedIndex = previousIndex
        Finally
            If statusTable IsNot Nothing Then statusTable.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' There is no Activado check here, so these combo and picker events mark content 1 as changed
    ''' at any time.
    ''' </summary>
    Private Sub HandleChangeRequest(sender As Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboNombreBanco.SelectedIndexChanged, cboConceptoDividendo.SelectedIndexChanged, DateTimePicker1.ValueChanged
        GetRecordList().SetFlaggedById(1, True)
    End Sub
    Private Sub ToggleDatePickerEnabled(sender As Object, e As System.EventArgs) Handles TextBox2.TextChanged
        ' Val reads the leading number, so "12abc" enables the picker, while an empty box or "0"
        ' disables it.
        If Val(GetTextBox2().Text) > 0 Then GetDateTimePicker1().Enabled = True Else GetDateTimePicker1().Enabled = False
    End Sub
    ''' <summary>
    ''' Pressing Return sends a substitute keystroke through SendKeys and suppresses the original
    ''' key, so the focused control never receives the Enter.
    ''' </summary>
    Private Sub HandleEnterKeyAsTab(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Dim KeyDown As Keys = e.KeyData
        Select Case KeyDown
            Case Keys.Return
                System.Windows.Forms.SendKeys.Send(StringResolver.Decode(-2072629559))
                e.SuppressKeyPress = True
                Exit Sub
        End Select
    End Sub
    Private Sub HandleTextChanged(sender As Object, e As System.EventArgs)
        GetRecordList().SetFlaggedById(1, True)
    End Sub
    Private Sub HandleSelectionButtonClick(sender As Object, e As System.EventArgs) Handles Button2.Click, Button1.Click, Button4.Click, cmdQuitaSelecHistoria.Click
        ' The last two characters of the clicked button's name become the dialog case number, so a
        ' name ending in "04" opens case 4.
        Dim buttonName As String = DirectCast(sender, Button).Name
        ShowSelectionDialog(CInt(buttonName.Substring(buttonName.Length - 2)))
    End Sub
    Private Sub HandleSecondaryButtonClick(sender As Object, e As System.EventArgs) Handles Button3.Click, cmdSelecTodosHistoria.Click
        ' Uses the same name-suffix rule as the selection buttons, but passes the number to
        ' RemoveSelectedItem.
        Dim buttonName As String = DirectCast(sender, Button).Name
        RemoveSelectedItem(CInt(buttonName.Substring(buttonName.Length - 2)))
    End Sub
    ''' <summary>
    ''' Opens the general selection dialog that matches the button number, and PopulateListView
    ''' receives the chosen items.
    ''' </summary>
    Private Sub ShowSelectionDialog(ByVal buttonIndex As Integer)

        Dim selectedValues As New Collection
        Dim cancelled As Boolean, skipIndexes() As Long = {}

        Dim filter As String
        ' Cases 1 and 4 start from the same base filter and add one clause, chosen by the first
        ' match in this order: RadioButton4, RadioButton3, RadioButton5 (case 1 only), then either
        ' check box. If none is checked, only the base filter is used.
        Select Case buttonIndex
            Case 1
                filter = StringResolver.Decode(-2072632246) & 22
                If GetRadioButton4().Checked Then
                    filter &= StringResolver.Decode(-2072632133)
                ElseIf GetRadioButton3().Checked Then
                    filter &= StringResolver.Decode(-2072636597)
                ElseIf GetRadioButton5().Checked Then
                    filter &= StringResolver.Decode(-2072636482)
                ElseIf GetCheckBox1().Checked Or GetCheckBox2().Checked Then
                    filter &= StringResolver.Decode(-2072636507)
                End If
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.tsgEncabezadosFolios, Empresa, Indice, 0, AddressOf PopulateListView, True, buttonIndex, filter, Nothing, 0, cancelled, String.Empty, String.Empty, Me, Nothing, False)
            Case 2
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.tsgTiposComprobantes, Empresa, Indice, 0, AddressOf PopulateListView, True, buttonIndex, StringResolver.Decode(-2072623437), selectedValues, 0, cancelled, String.Empty, String.Empty, Me, Nothing, False)
            Case 3
                ' Builds skipIndexes from the items already in ListView1 and passes them to the
                ' dialog as its skip list.
                FormManager.Functions.ProcesarIndiceSaltar(skipIndexes, GetListView1())
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.CamposGeneral, Empresa, Indice, 0, AddressOf PopulateListView, False, buttonIndex, String.Empty, Nothing, 0, cancelled, String.Empty, String.Empty, Me, skipIndexes, False)
            Case 4
                filter = StringResolver.Decode(-2072632246) & 22
                If GetRadioButton4().Checked Then
                    filter &= StringResolver.Decode(-2072632133)
                ElseIf GetRadioButton3().Checked Then
                    filter &= StringResolver.Decode(-2072636597)
                ElseIf GetCheckBox1().Checked Or GetCheckBox2().Checked Then
                    filter &= StringResolver.Decode(-2072636507)
                End If
                FormManager.Functions.ProcesarIndiceSaltar(skipIndexes, GetListView2())
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.tsgEncabezadosFolios, Empresa, Indice, 0, AddressOf PopulateListView, False, buttonIndex, filter, Nothing, 0, cancelled, String.Empty, String.Empty, Me, skipIndexes, False)
        End Select
        ' Only case 2 passes selectedValues, so the collection can fill only there. It is emptied
        ' from its last item back to item 1, since VB Collection indexes start at 1, and each
        ' celValores is disposed before it is removed.
        Do While selectedValues.Count > 0
            CType(selectedValues(selectedValues.Count), celValores).Dispose()
            selectedValues.Remove(selectedValues.Count)
        Loop
    End Sub
End Class
