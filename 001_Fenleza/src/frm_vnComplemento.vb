' Lets a user view or edit the operation complements attached to a document: a custom complement
' made of accounting entities, a local-taxes complement and a 6% VAT retention complement. A
' caller first calls LoadComplement, which builds the toolbar and the list of available complement
' types and then turns each stored complement string into editor controls. Checking or unchecking
' an entry in ComplementTypes adds or removes that type in _tipoComplemento, and
' ShowSelectedSection shows the panel of the selected entry. On accept, each present complement is
' checked, written back as a string into _tipoComplemento, and its totals are kept in the Friend
' fields; the caller then reads ObtenerTipoComplemento. The _isLoading flag keeps event handlers
' quiet during programmatic changes, and each list box is kept index-aligned with the controls in
' its host panel.
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Public Class frm_vnComplemento

    ''' <summary>
    ''' Holds which complement types exist and their stored strings; it is changed in place by the
    ''' check list and by Accept, and is returned through ObtenerTipoComplemento.
    ''' </summary>
    Private _tipoComplemento As clsTipoComplemento
    ''' <summary>
    ''' Each complement object is either parsed from its stored string in LoadValues or created
    ''' empty the first time its type is checked.
    ''' </summary>
    Private _complementoIne As clsComplementoINE
    Private _complementoImpLocal As clsComplementoImpLocal
    Private _complementoRetencion As clsComplementoRetencionIVA6
    ''' <summary>
    ''' Makes the Activated handler's focus and selection logic run only on the first activation.
    ''' </summary>
    Private _isActivated As Boolean = False
    Private _isEditable As Boolean
    ''' <summary>
    ''' Starts True so that the ItemCheck events raised while LoadValues checks the stored types
    ''' neither prompt nor add types; LoadValues clears it at the end.
    ''' </summary>
    Private _isLoading As Boolean = True
    Private _profileId As Long = 0
    ''' <summary>
    ''' Supplies the capture lines from which the VAT retention list is built.
    ''' </summary>
    Private _documentForm As DocumentEntryForm

    ''' <summary>
    ''' Set only by Accept, and only for complements present at that moment; Friend so that the
    ''' owning code can read the totals after the dialog closes.
    ''' </summary>
    Friend _totalRetentions, _totalTransfers, _totalRetentionIva As Decimal

    ''' <summary>
    ''' Only builds the controls; LoadComplement must run before the form is shown, because most
    ''' handlers dereference _tipoComplemento.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Entry point; the order matters because LoadValues searches ComplementTypes for indices 1 to
    ''' 3, which LoadWindowOptions fills first.
    ''' </summary>
    Friend Sub LoadComplement(tipoComplemento As clsTipoComplemento, editable As Boolean, profileId As Long, documentForm As DocumentEntryForm)
        _isEditable = editable
        _profileId = profileId
        _documentForm = documentForm
        ' Rebuilds the type object from its string form; when that yields Nothing, an empty type
        ' is used so that later ExisteTipoComplemento calls always have an object.
        _tipoComplemento = DrataLor.Estructuras.clsTipoComplemento.ObtenerObjeto(DrataLor.Estructuras.clsTipoComplemento.ObtenerCadena(tipoComplemento))

        If (_tipoComplemento Is Nothing) Then
            _tipoComplemento = New DrataLor.Estructuras.clsTipoComplemento
        End If

        LoadWindowOptions()
        LoadValues()
    End Sub

    Private Sub LoadWindowOptions()
        ' Item names come from the same StringTable keys that ToolBarItem_Click compares against,
        ' so a changed key must be changed in both places; the editable window gets accept and
        ' cancel, the read-only one only a cancel button.
        With AppGlobals.Languages
            .CargarOpcionesVentana(CType(Me, Control), 1, Nombre, False, True, Nothing, False, Nothing)

            'CARGAR TOOLBAR
            If (_isEditable) Then
                'SEPARADOR
                AppGlobals.AddToolStripSeparator(ToolBar, StringTable.GetString(-943682002), String.Empty)

                'ACEPTAR
                AppGlobals.AddToolStripButton(String.Empty, ToolBar, StringTable.GetString(-943681577), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf ToolBarItem_Click, String.Empty, 1)

                'SEPARADOR
                AppGlobals.AddToolStripSeparator(ToolBar, StringTable.GetString(-943671815), String.Empty)

                'CANCELAR
                AppGlobals.AddToolStripButton(String.Empty, ToolBar, StringTable.GetString(-943685496), 7, StringTable.GetString(-943685496), String.Empty, 0, AddressOf ToolBarItem_Click, String.Empty, 1)
            Else
                'SEPARADOR
                AppGlobals.AddToolStripSeparator(ToolBar, StringTable.GetString(-943663200), String.Empty)

                'CANCELAR
                AppGlobals.AddToolStripButton(String.Empty, ToolBar, StringTable.GetString(-943681563), 5, StringTable.GetString(-943681563), String.Empty, 0, AddressOf ToolBarItem_Click, String.Empty, 1)
            End If
        End With

        '//TIPOS DE COMPLEMENTO DISPONIBLE
        ComplementTypes.Items.Clear()

        ' Entries carry indices 1 (custom), 2 (local taxes) and 3 (VAT 6%), and LoadValues,
        ' ItemCheck and ShowSelectedSection all switch on those numbers. In edit mode an entry
        ' appears only if the profile has the matching permission; in read-only mode only types
        ' already present are listed.
        With ComplementTypes.Items
            If (_isEditable) Then
                If (LicenseManager.HasPermission(StringTable.GetString(-943508630), _profileId)) Then
                    .Add(New DrataLor.Estructuras.celValores(1, "Personalizado", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End If

                If (LicenseManager.HasPermission(StringTable.GetString(-943508596), _profileId)) Then
                    .Add(New DrataLor.Estructuras.celValores(2, "Complemento de Impuestos Locales", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End If

                If (LicenseManager.HasPermission(StringTable.GetString(-943508544), _profileId)) Then
                    .Add(New DrataLor.Estructuras.celValores(3, "Retenciones de IVA 6%", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End If
            Else
                'SOLO TIPOS PRESENTES EN EL TIPO COMPLEMENTO
                If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.Personalizado)) Then
                    .Add(New DrataLor.Estructuras.celValores(1, "Personalizado", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End If

                If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.ImpLocal)) Then
                    .Add(New DrataLor.Estructuras.celValores(2, "Complemento de Impuestos Locales", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End If

                If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6)) Then
                    .Add(New DrataLor.Estructuras.celValores(3, "Retenciones de IVA 6%", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End If
            End If
        End With

        '//TIPOS PROCESO
        ProcessCombo.Items.Clear()

        With ProcessCombo.Items
            ' TipoProceso(1) is the value that ArrangeControls and Accept treat differently from
            ' the other two.
            For i As Integer = 1 To 3
                .Add(DrataLor.Estructuras.clsComplementoINE.TipoProceso(i))
            Next
        End With

        '//TIPOS COMITE
        CommitteeCombo.Items.Clear()

        With CommitteeCombo.Items
            ' TipoComite(1), combined with TipoProceso(1), switches ArrangeControls to ID entry
            ' instead of entities.
            For i As Integer = 1 To 2
                .Add(DrataLor.Estructuras.clsComplementoINE.TipoComite(i))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Used as the key for the window options and for every message this form shows.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "Complementos de Operación"
        End Get
    End Property

    ''' <summary>
    ''' Read by the caller after the dialog returns OK; the same object was already changed by any
    ''' checking or unchecking in the list.
    ''' </summary>
    Public ReadOnly Property ObtenerTipoComplemento() As DrataLor.Estructuras.clsTipoComplemento
        Get
            Return _tipoComplemento
        End Get
    End Property

    ''' <summary>
    ''' Dispatches on the item Name; there are two cancel cases because the editable and read-only
    ''' toolbars name their cancel buttons with different keys.
    ''' </summary>
    Private Sub ToolBarItem_Click(sender As Object, e As System.EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case StringTable.GetString(-943685496)
                'Cancelar
                DialogResult = Windows.Forms.DialogResult.Cancel

            Case StringTable.GetString(-943681577)
                'Aceptar
                Accept()

            Case StringTable.GetString(-943681563)
                'Cancelar
                DialogResult = Windows.Forms.DialogResult.Cancel

        End Select
    End Sub

    ''' <summary>
    ''' For each type present, checks its list entry and parses its string into controls. If the
    ''' entry is not in the list (no permission in edit mode), the string is not parsed and an empty
    ''' complement is used instead.
    ''' </summary>
    Private Sub LoadValues()
        Dim found As Boolean = False

        ' All sections start hidden; ShowSelectedSection decides which one shows once an entry is
        ' selected.
        IneSection.Visible = False
        LocalTaxSection.Visible = False
        RetentionSection.Visible = False

        If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.Personalizado)) Then
            'Personalizado
            found = False

            For index As Integer = 0 To ComplementTypes.Items.Count - 1
                If (CType(ComplementTypes.Items(index), DrataLor.Estructuras.celValores).Indice = 1) Then
                    ' This raises ItemCheck, but with _isLoading still True the handler returns
                    ' before adding the type or prompting.
                    ComplementTypes.SetItemChecked(index, True)
                    found = True
                    Exit For
                End If
            Next

            If (found) Then
                ' Setting ProcessCombo raises its SelectedIndexChanged handler, which writes the
                ' value back and reruns ArrangeControls; if the process is not TipoProceso(1) that
                ' run empties TipoComite, so the committee value read on the next line may already
                ' be blank.
                _complementoIne = DrataLor.Estructuras.clsComplementoINE.ObtenerObjeto(_tipoComplemento.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.Personalizado))
                SelectComboValue(ProcessCombo, _complementoIne.TipoProceso)
                SelectComboValue(CommitteeCombo, _complementoIne.TipoComite)

                ' Only positive IDs are shown; zero means the complement is held as a list of
                ' entities.
                If (_complementoIne.IdContabilidad > 0) Then
                    IdTextBox.Text = _complementoIne.IdContabilidad

                End If

                ' Each entity adds one hidden control to EntityHost and one list item, in the same
                ' order, so list index i always names host control i.
                EntityList.Items.Clear()

                For Each entidad As DrataLor.Estructuras.clsComplementoINE.clsEntidad In _complementoIne.Entidad
                    Dim entityControl As EntityScopeControl = AddEntityControl()

                    EntityList.Items.Add(entidad.ClaveEntidad)
                    entityControl.SetSelectedScope(entidad.Ambito)
                    entityControl.SetSelectedEntity(entidad.ClaveEntidad)
                    entityControl.SetValuesFromLongs(entidad.Contabilidad.ToArray)

                    entityControl.UpdateControlStates()

                    ' The first control is made visible directly; the SelectedIndex set after the
                    ' loop also shows it through EntityList_SelectedIndexChanged.
                    If (EntityList.Items.Count = 1) Then
                        entityControl.Visible = True
                    End If

                    entityControl = Nothing
                Next

                If (EntityList.Items.Count > 0) Then
                    EntityList.SelectedIndex = 0
                End If
            Else
                _complementoIne = New DrataLor.Estructuras.clsComplementoINE
            End If
        End If

        If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.ImpLocal)) Then
            'Complemento Impuestos Locales
            found = False

            For index As Integer = 0 To ComplementTypes.Items.Count - 1
                If (CType(ComplementTypes.Items(index), DrataLor.Estructuras.celValores).Indice = 2) Then
                    ComplementTypes.SetItemChecked(index, True)
                    found = True
                    Exit For
                End If
            Next

            If (found) Then
                ' Each stored tax becomes one TaxEntryEditor plus a list item named after the tax,
                ' kept at matching indices like the entity list.
                _complementoImpLocal = DrataLor.Estructuras.clsComplementoImpLocal.ObtenerObjeto(_tipoComplemento.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.ImpLocal))
                LocalTaxList.Items.Clear()

                For Each impuesto As DrataLor.Estructuras.clsComplementoImpLocal.clsImpuestoLocal In _complementoImpLocal.Impuestos
                    Dim taxControl As TaxEntryEditor = AddLocalTaxControl()

                    LocalTaxList.Items.Add(impuesto.Nombre)
                    ' Tasa goes to SetMaximum and Importe to SetMinimum; Accept reads them back in
                    ' the same pairing, so the two sides must stay aligned.
                    taxControl.SetMaximum(impuesto.Tasa)
                    taxControl.SetSelectedTaxType(impuesto.TipoImpuesto)
                    taxControl.SetName(impuesto.Nombre)
                    taxControl.SetMinimum(impuesto.Importe)

                    If (LocalTaxList.Items.Count = 1) Then
                        taxControl.Visible = True
                    End If

                    taxControl = Nothing
                Next

                If (LocalTaxList.Items.Count > 0) Then
                    LocalTaxList.SelectedIndex = 0
                End If
            Else
                _complementoImpLocal = New DrataLor.Estructuras.clsComplementoImpLocal
            End If
        End If

        If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6)) Then
            'Retenciones de IVA 6%
            found = False

            For index As Integer = 0 To ComplementTypes.Items.Count - 1
                If (CType(ComplementTypes.Items(index), DrataLor.Estructuras.celValores).Indice = 3) Then
                    ComplementTypes.SetItemChecked(index, True)
                    found = True
                    Exit For
                End If
            Next

            If (found) Then
                ' Each stored line is listed already checked, with its code and retention amount
                ' as the item's columns; Accept rebuilds the lines only from checked items.
                _complementoRetencion = DrataLor.Estructuras.clsComplementoRetencionIVA6.ObtenerObjeto(_tipoComplemento.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6))
                RetentionItems.Items.Clear()

                For Each partida As DrataLor.Estructuras.clsComplementoRetencionIVA6.clsPartidaRetencion In _complementoRetencion.Partidas
                    RetentionItems.Items.Add(New DrataLor.Estructuras.celValores(partida.Index, partida.Codigo, partida.RetencionIVA, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty), True)
                Next

                If (RetentionItems.Items.Count > 0) Then
                    RetentionItems.SelectedIndex = 0
                End If
            Else
                _complementoRetencion = New DrataLor.Estructuras.clsComplementoRetencionIVA6
            End If
        End If

        ' Cleared only after every section is filled, so later ItemCheck events are treated as
        ' user actions; ArrangeControls then sets enabled states from the loaded process and
        ' committee.
        _isLoading = False

        'ACOMODAR COMPONENTES SEGUN SELECCION
        ArrangeControls()
    End Sub

    ''' <summary>
    ''' Uses the function name as its return variable: creates a hidden, fill-docked editor bound to
    ''' _complementoIne, appends it to EntityHost and subscribes to its selection changes. The
    ''' caller adds the matching list item right after, keeping the indices aligned.
    ''' </summary>
    Private Function AddEntityControl() As EntityScopeControl
        AddEntityControl = New EntityScopeControl

        AddEntityControl.Dock = DockStyle.Fill
        AddEntityControl.Visible = False

        AddEntityControl.ApplyComplement(_complementoIne)

        EntityHost.Controls.Add(AddEntityControl)

        AddEntityControl.AddSelectionChangedHandler(AddressOf EntityControl_SelectionChanged)
    End Function

    ''' <summary>
    ''' Same pattern as AddEntityControl for local taxes; the new editor is bound to
    ''' _complementoImpLocal and reports changes to TaxControl_StateChanged.
    ''' </summary>
    Private Function AddLocalTaxControl() As TaxEntryEditor
        AddLocalTaxControl = New TaxEntryEditor

        AddLocalTaxControl.Dock = DockStyle.Fill
        AddLocalTaxControl.Visible = False

        AddLocalTaxControl.SetTaxComplement(_complementoImpLocal)

        LocalTaxHost.Controls.Add(AddLocalTaxControl)

        AddLocalTaxControl.AddChangedHandler(AddressOf TaxControl_StateChanged)
    End Function

    ''' <summary>
    ''' Selects the first item whose text equals the value; with no match the current selection is
    ''' left as it was.
    ''' </summary>
    Private Sub SelectComboValue(combo As ComboBox, value As String)
        For i As Integer = 0 To combo.Items.Count - 1
            If (CStr(combo.Items(i)) = value) Then
                combo.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks each present complement in turn and writes it back. Any failed check shows a message
    ''' and returns without setting DialogResult, so the dialog stays open; complements handled
    ''' before the failure have already been written into _tipoComplemento.
    ''' </summary>
    Private Sub Accept()
        Dim hasContent As Boolean = False

        ' With the ID box enabled, the ID must be at least 1 and have at least 5 characters under
        ' TipoProceso(1), or 6 otherwise; for example "1234" fails under TipoProceso(1) and
        ' "12345" passes.
        If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.Personalizado)) Then
            '//VALORES IE
            If (IdTextBox.Enabled AndAlso (CLng(Val(IdTextBox.Text)) < 1 Or ((IdTextBox.Text.Length < 5 And _complementoIne.TipoProceso = DrataLor.Estructuras.clsComplementoINE.TipoProceso(1)) Or (IdTextBox.Text.Length < 6 And _complementoIne.TipoProceso <> DrataLor.Estructuras.clsComplementoINE.TipoProceso(1))))) Then
                With AppGlobals.Languages
                    MsgBox(.MensajePantallaReferencia(Nombre, "3100", 4, String.Empty), MsgBoxStyle.Information, "Mensaje de Aviso")
                End With

                Exit Sub
            End If

            ' ID mode stores the ID; entity mode stores zero and needs at least one entity.
            If (IdTextBox.Enabled) Then
                _complementoIne.IdContabilidad = CLng(Val(IdTextBox.Text))
            Else
                _complementoIne.IdContabilidad = 0

                If (EntityList.Items.Count = 0) Then
                    With AppGlobals.Languages
                        MsgBox(.MensajePantallaReferencia(Nombre, "3100", 5, String.Empty), MsgBoxStyle.Information, "Mensaje de Aviso")
                    End With

                    Exit Sub
                End If
            End If

            '//VALORES ENTIDAD
            For Each c As EntityScopeControl In EntityHost.Controls
                ' Every entity editor must report valid values before anything is written.
                If (Not c.IsFormValid()) Then
                    '//TODOS los CONCEPTOS deben tener un valor valido.
                    ShowInvalidValuesMessage()

                    Exit Sub
                End If
            Next

            '//VALIDAR LLAVES REPETIDAS
            For i As Integer = 0 To EntityHost.Controls.Count - 1
                Dim c1 As EntityScopeControl = EntityHost.Controls.Item(i)

                For j As Integer = 0 To EntityHost.Controls.Count - 1
                    Dim c2 As EntityScopeControl = EntityHost.Controls.Item(j)

                    If ((i <> j) AndAlso (c1.GetSelectedEntity() = c2.GetSelectedEntity() And c1.GetSelectedScope() = c2.GetSelectedScope())) Then
                        With AppGlobals.Languages
                            MsgBox(.MensajePantallaReferencia(Nombre, "3100", 3, String.Empty), MsgBoxStyle.Information, "Mensaje de Aviso")
                        End With

                        Exit Sub
                    End If

                Next
            Next

            '//AGREGAR NODOS
            _complementoIne.Entidad.Clear()

            ' Entities are rebuilt from scratch in host order, so editors removed earlier leave no
            ' entries behind.
            For Each entityControl As EntityScopeControl In EntityHost.Controls
                _complementoIne.AgregarEntidad(entityControl.GetSelectedEntity(), entityControl.GetSelectedScope(), entityControl.GetValuesAsLongs())
            Next

            ' Assigning to ObtenerCadenaComplemento stores the new string for this type inside
            ' _tipoComplemento.
            _tipoComplemento.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.Personalizado) = DrataLor.Estructuras.clsComplementoINE.ObtenerCadena(_complementoIne)
            hasContent = True
        End If

        If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.ImpLocal)) Then
            'Complemento Impuestos Locales
            If (LocalTaxHost.Controls.Count = 0) Then
                ' The local-taxes complement needs at least one tax editor.
                ShowInvalidValuesMessage()

                Exit Sub
            End If

            For Each taxControl As TaxEntryEditor In LocalTaxHost.Controls
                If (Not taxControl.IsValid()) Then
                    '//TODOS los IMPUESTOS deben tener un valor valido.
                    ShowInvalidValuesMessage()

                    Exit Sub

                End If
            Next

            ' Totals are reset before summing: tax type 1 adds its amount to retentions and type 2
            ' to transfers, any other type to neither. For example, type 1 amounts 10.50 and 4.50
            ' plus a type 2 amount of 3.00 give 15.00 and 3.00.
            _totalRetentions = 0
            _totalTransfers = 0
            _complementoImpLocal.Impuestos.Clear()

            For Each taxControl As TaxEntryEditor In LocalTaxHost.Controls
                _complementoImpLocal.AgregarImpuesto(taxControl.GetName(), taxControl.GetMaximum(), taxControl.GetMinimum(), taxControl.GetSelectedTaxType())

                Select Case taxControl.GetSelectedTaxType()
                    Case 1
                        'RETENCIONES
                        _totalRetentions += taxControl.GetMinimum()

                    Case 2
                        'TRASLADOS
                        _totalTransfers += taxControl.GetMinimum()
                End Select
            Next

            _complementoImpLocal.TotalRetenciones = _totalRetentions
            _complementoImpLocal.TotalTraslados = _totalTransfers
            _tipoComplemento.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.ImpLocal) = DrataLor.Estructuras.clsComplementoImpLocal.ObtenerCadena(_complementoImpLocal)
            hasContent = True
        End If

        If (_tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6)) Then
            'Retenciones de IVA 6%
            If (RetentionItems.Items.Count = 0 OrElse RetentionItems.CheckedItems.Count = 0) Then
                ShowInvalidValuesMessage()

                Exit Sub
            End If

            ' Only checked items are kept and summed; for example, checked amounts 6.00 and 12.00
            ' with one unchecked item give a total of 18.00.
            _totalRetentionIva = 0
            _complementoRetencion.Partidas.Clear()

            For i As Integer = 0 To RetentionItems.Items.Count - 1
                Dim item As celValores = RetentionItems.Items.Item(i)

                If (RetentionItems.GetItemChecked(i)) Then
                    ' The code and amount are read back from the item's text columns; the amount
                    ' is converted from its string form.
                    _complementoRetencion.AgregarPartida(CInt(item.Indice), item.ColN(1), CDec(item.ColN(2)))
                    _totalRetentionIva += CDec(item.ColN(2))

                End If
            Next

            _complementoRetencion.TotalRetenciones = _totalRetentionIva
            _tipoComplemento.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6) = DrataLor.Estructuras.clsComplementoRetencionIVA6.ObtenerCadena(_complementoRetencion)
            hasContent = True
        End If

        ' True when at least one type was present and written; with every type unchecked the
        ' dialog still returns OK but with Contenido False.
        _tipoComplemento.Contenido = hasContent
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Shared message for missing or invalid values in any section.
    ''' </summary>
    Private Sub ShowInvalidValuesMessage()
        With AppGlobals.Languages
            MsgBox(.MensajePantallaReferencia(Nombre, "3100", 2, String.Empty), MsgBoxStyle.Information, "Mensaje de Aviso")
        End With
    End Sub

    ''' <summary>
    ''' In read-only mode user clicks are undone by restoring the current value; during loading the
    ''' handler returns at once. Otherwise checking adds the type and unchecking asks for
    ''' confirmation first.
    ''' </summary>
    Private Sub ComplementTypes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ComplementTypes.ItemCheck
        If (Not _isEditable And Not _isLoading) Then
            e.NewValue = e.CurrentValue
        Else
            If (_isLoading) Then
                Exit Sub
            End If

            Select Case e.NewValue
                Case Windows.Forms.CheckState.Checked
                    '//AGREGAR COMPLEMENTO
                    Select Case CByte(CType(ComplementTypes.Items(e.Index), DrataLor.Estructuras.celValores).Indice)
                        Case 1
                            _tipoComplemento.Agregar(DrataLor.Estructuras.dcTipoComplemento.Personalizado)

                            ' An existing object is reused, so unchecking and then rechecking
                            ' brings back the data and controls entered before, since unchecking
                            ' does not discard them.
                            If (_complementoIne Is Nothing) Then
                                _complementoIne = New DrataLor.Estructuras.clsComplementoINE
                            End If

                            ShowSelectedSection()

                        Case 2
                            'Complemento Impuestos Locales
                            _tipoComplemento.Agregar(DrataLor.Estructuras.dcTipoComplemento.ImpLocal)

                            ' Only on first creation: starts with one blank tax editor of type 1
                            ' and its list item, selected so it shows.
                            If (_complementoImpLocal Is Nothing) Then
                                _complementoImpLocal = New DrataLor.Estructuras.clsComplementoImpLocal
                                LocalTaxHost.Controls.Clear()
                                LocalTaxList.Items.Clear()

                                With AddLocalTaxControl()
                                    .SetSelectedTaxType(1)
                                    LocalTaxList.Items.Add(String.Empty)
                                    LocalTaxList.SelectedIndex = (LocalTaxList.Items.Count - 1)
                                End With
                            End If

                            ShowSelectedSection()

                        Case 3
                            'Retenciones de IVA 6%
                            _tipoComplemento.Agregar(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6)

                            ' Built once from the owning document's capture lines; items are added
                            ' unchecked, so the user must check the lines to keep.
                            If (_complementoRetencion Is Nothing) Then
                                _complementoRetencion = New DrataLor.Estructuras.clsComplementoRetencionIVA6
                                RetentionItems.Items.Clear()

                                For Each linea As objCaptura.Captura.capLinea In _documentForm.GetCapturaControl().Lineas
                                    Dim current As objCaptura.Captura.capLinea = linea

                                    ' Lines without an object, or whose product index is not
                                    ' positive, are skipped.
                                    If (Not current.Objeto Is Nothing) Then
                                        If (CType(current.Objeto, DrataLor.Estructuras.celPartida).IndiceProducto > 0) Then
                                            ' The amount is the TOPR value times 0.06, rounded to
                                            ' two decimals away from zero; for example 1234.25
                                            ' gives 74.055, stored as "74.06".
                                            RetentionItems.Items.Add(New DrataLor.Estructuras.celValores(current.Index, CStr(current.Valor("NOPU")), CStr(Decimal.Round((CDec(current.Valor("TOPR")) * 0.06), 2, MidpointRounding.AwayFromZero)), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                                        End If
                                    End If
                                Next
                            End If

                            ShowSelectedSection()
                    End Select

                Case Windows.Forms.CheckState.Unchecked
                    '//QUITAR COMPLEMENTO
                    With AppGlobals.Languages
                        ' DefaultButton2 makes No the default; answering No puts the check back
                        ' and leaves the type in place.
                        If (MsgBox(.MensajePantallaReferencia(Nombre, "3100", 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Mensaje de Aviso") = MsgBoxResult.No) Then
                            e.NewValue = CheckState.Checked
                            Exit Sub

                        End If
                    End With

                    Select Case CByte(CType(ComplementTypes.Items(e.Index), DrataLor.Estructuras.celValores).Indice)
                        Case 1
                            '//PERSONALIZADO
                            _tipoComplemento.QuitarTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.Personalizado)
                            IneSection.Visible = False

                        Case 2
                            '//IMPUESTOS LOCALES
                            _tipoComplemento.QuitarTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.ImpLocal)
                            LocalTaxSection.Visible = False

                        Case 3
                            '//RETENCIONES DE IVA
                            _tipoComplemento.QuitarTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6)
                            RetentionSection.Visible = False

                    End Select

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs once on first activation: moves focus to the type list and selects its first entry,
    ''' which raises SelectedIndexChanged and so shows that entry's section.
    ''' </summary>
    Private Sub frm_vnComplemento_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        If (Not _isActivated) Then
            'SE DEJA EN FUNCION DE LA ACTIVACION, PORQUE AL USAR EL OWNER NO SE PRESENTABA EN EL HAMACON
            'CORRECTAMENTE.
            With AppGlobals.Functions
                .DarFoco(ComplementTypes, False)
            End With

            If (ComplementTypes.Items.Count > 0) Then ComplementTypes.SelectedIndex = 0
            _isActivated = True
        End If
    End Sub
#Region "Personalizado"
    ''' <summary>
    ''' Writes the chosen process into the complement and reapplies the enabling rules.
    ''' </summary>
    Private Sub ProcessCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ProcessCombo.SelectedIndexChanged
        _complementoIne.TipoProceso = CStr(ProcessCombo.SelectedItem)
        ArrangeControls()
    End Sub

    ''' <summary>
    ''' Same pattern for the committee; it also fires when ArrangeControls clears the combo, writing
    ''' an empty committee.
    ''' </summary>
    Private Sub CommitteeCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CommitteeCombo.SelectedIndexChanged
        _complementoIne.TipoComite = CStr(CommitteeCombo.SelectedItem)
        ArrangeControls()
    End Sub

    ''' <summary>
    ''' Enables the ID box only for TipoProceso(1) with TipoComite(1), and only in edit mode; in
    ''' that case entity editing is off. In every other case the ID is cleared and entities can be
    ''' added.
    ''' </summary>
    Private Sub ArrangeControls()
        IdTextBox.Enabled = False

        If (Not _complementoIne Is Nothing) Then
            'VALORES IDENTIFICADOR COMITE
            If (_complementoIne.TipoProceso = DrataLor.Estructuras.clsComplementoINE.TipoProceso(1) And _complementoIne.TipoComite = DrataLor.Estructuras.clsComplementoINE.TipoComite(1)) Then
                '//CAPTURADO POR COMITE FEDERAL/ESTATAL
                IdTextBox.Enabled = _isEditable
                AddEntityButton.Enabled = False
                ' Entities are purged from the complement, the list and the host together, so the
                ' index alignment holds; any entities entered before are lost.
                _complementoIne.Entidad.Clear()

                '//PURGAR ENTIDADES CARGADAS
                EntityList.Items.Clear()
                EntityHost.Controls.Clear()
            Else
                IdTextBox.Enabled = False
                IdTextBox.Text = String.Empty
                AddEntityButton.Enabled = _isEditable
            End If

            'VALORES IEE
            If (_complementoIne.TipoProceso = DrataLor.Estructuras.clsComplementoINE.TipoProceso(1)) Then
                ' The committee applies only to TipoProceso(1); for other processes the combo is
                ' disabled and cleared.
                CommitteeCombo.Enabled = _isEditable
            Else
                CommitteeCombo.Enabled = False
                ' Setting -1 raises CommitteeCombo_SelectedIndexChanged, which calls
                ' ArrangeControls again; that nested run finds the index already -1, so it raises
                ' no further event.
                CommitteeCombo.SelectedIndex = -1
                _complementoIne.TipoComite = String.Empty
            End If

            ' Lets each entity editor refresh its own enabled states after the process or
            ' committee changes.
            For Each c As Control In EntityHost.Controls
                CType(c, EntityScopeControl).UpdateControlStates()
            Next
        End If

        ' Applied whether or not the custom complement exists, so read-only mode always locks both
        ' editing panels.
        ComboPanel.Enabled = _isEditable
        EntityHost.Enabled = _isEditable
        EntityButtonsPanel.Visible = _isEditable
        LocalTaxButtonsPanel.Visible = _isEditable
        LocalTaxHost.Enabled = _isEditable
    End Sub

    ''' <summary>
    ''' Accepts digit characters plus character codes 8 (Backspace) and 22 (Ctrl+V); anything else,
    ''' or any exception while checking, is swallowed.
    ''' </summary>
    Private Sub IdTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles IdTextBox.KeyPress
        'CARGAR IE
        Try
            If (Not (IsNumeric(e.KeyChar.ToString) Or (e.KeyChar.ToString.Length = 1 AndAlso (Asc(e.KeyChar.ToString) = 22 Or Asc(e.KeyChar.ToString) = 8)))) Then
                'SI SE TRATA DE UN CARACTER DIFERENTE DE NUMERICO/CONTROL DEJAR DE PROCESAR
                e.Handled = True
            End If
        Catch ex As Exception
            e.Handled = True

        End Try
    End Sub

    ''' <summary>
    ''' Event-handler-shaped wrapper around ArrangeControls.
    ''' </summary>
    Private Sub RefreshControls(sender As Object, e As System.EventArgs)
        ArrangeControls()
    End Sub

    ''' <summary>
    ''' Adds a blank editor and a blank list item at the same index, then selects the new item so
    ''' only it is shown.
    ''' </summary>
    Private Sub AddEntityButton_Click(sender As Object, e As System.EventArgs) Handles AddEntityButton.Click
        Dim entityControl As EntityScopeControl = AddEntityControl()
        EntityList.Items.Add(String.Empty)

        entityControl.SetSelectedScope(String.Empty)
        entityControl.SetSelectedEntity(String.Empty)
        entityControl.UpdateControlStates()

        EntityList.SelectedIndex = (EntityList.Items.Count - 1)

        entityControl = Nothing
    End Sub

    ''' <summary>
    ''' The control is removed before the list item because removing the list item changes
    ''' SelectedIndex, which both removals use; the handler is detached first.
    ''' </summary>
    Private Sub RemoveEntityButton_Click(sender As Object, e As System.EventArgs) Handles RemoveEntityButton.Click
        If (EntityList.Items.Count = 0 Or EntityList.SelectedItem Is Nothing) Then
            Exit Sub
        End If

        CType(EntityHost.Controls(EntityList.SelectedIndex), EntityScopeControl).RemoveSelectionChangedHandler(AddressOf EntityControl_SelectionChanged)
        EntityHost.Controls.RemoveAt(EntityList.SelectedIndex)
        EntityList.Items.RemoveAt(EntityList.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Relies on the list and host sharing indices to rename the matching list item after the
    ''' entity.
    ''' </summary>
    Private Sub EntityControl_SelectionChanged(entityControl As EntityScopeControl)
        EntityList.Items.Item(EntityHost.Controls.GetChildIndex(entityControl)) = entityControl.GetSelectedEntity()
    End Sub

    ''' <summary>
    ''' Shows only the editor whose index matches the selected list item.
    ''' </summary>
    Private Sub EntityList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles EntityList.SelectedIndexChanged
        If (EntityList.SelectedIndex < 0) Then
            Exit Sub
        End If

        'OCULTAR OTRAS ENTIDADES
        For Each c As Control In EntityHost.Controls
            c.Visible = False
        Next

        'PRESENTAR ENTIDAD SELECCIONADA
        EntityHost.Controls(EntityList.SelectedIndex).Visible = True
    End Sub
    ''' <summary>
    ''' Messages 256 and 260 are WM_KEYDOWN and WM_SYSKEYDOWN; Escape closes the dialog as Cancel in
    ''' both edit and read-only modes.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        If (msg.Msg = 256 Or msg.Msg = 260) Then
            Select Case keyData
                Case Keys.Escape
                    DialogResult = Windows.Forms.DialogResult.Cancel
                    Return True
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region
    ''' <summary>
    ''' Switching the selected entry switches the visible section.
    ''' </summary>
    Private Sub ComplementTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComplementTypes.SelectedIndexChanged
        ShowSelectedSection()
    End Sub

    ''' <summary>
    ''' A section shows only when the selected entry's type is present, so selecting an unchecked
    ''' entry leaves every section hidden.
    ''' </summary>
    Private Sub ShowSelectedSection()
        'Se define presencia del panel a partir del tipo de complemento seleccionado en la lista
        IneSection.Visible = False
        LocalTaxSection.Visible = False
        RetentionSection.Visible = False

        If (ComplementTypes.SelectedItem Is Nothing) Then
            Exit Sub
        End If

        Select Case CByte(CType(ComplementTypes.SelectedItem, DrataLor.Estructuras.celValores).Indice)
            Case 1
                '//PERSONALIZADO
                IneSection.Visible = _tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.Personalizado)

            Case 2
                '//LOCALES
                LocalTaxSection.Visible = _tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.ImpLocal)

            Case 3
                '//RETENCIONES IVA 6%
                RetentionSection.Visible = _tipoComplemento.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.RetencionIVA6)

        End Select
    End Sub

#Region "Impuestos Locales"
    ''' <summary>
    ''' Adds a blank type 1 tax editor and its list item, then selects it so it becomes the visible
    ''' one.
    ''' </summary>
    Private Sub AddTaxButton_Click(sender As Object, e As System.EventArgs) Handles AddTaxButton.Click
        With AddLocalTaxControl()
            .SetSelectedTaxType(1)
            LocalTaxList.Items.Add(String.Empty)
            LocalTaxList.SelectedIndex = (LocalTaxList.Items.Count - 1)
        End With
    End Sub
    ''' <summary>
    ''' Same removal order as for entities: detach the handler, remove the control, then the list
    ''' item, all at the index read before the list changes.
    ''' </summary>
    Private Sub RemoveTaxButton_Click(sender As Object, e As EventArgs) Handles RemoveTaxButton.Click
        If (LocalTaxList.Items.Count = 0 Or LocalTaxList.SelectedItem Is Nothing) Then
            Exit Sub
        End If

        CType(LocalTaxHost.Controls(LocalTaxList.SelectedIndex), TaxEntryEditor).RemoveChangedHandler(AddressOf TaxControl_StateChanged)
        LocalTaxHost.Controls.RemoveAt(LocalTaxList.SelectedIndex)
        LocalTaxList.Items.RemoveAt(LocalTaxList.SelectedIndex)
    End Sub

    ''' <summary>
    ''' _isLoading is raised while the list item is replaced so that any SelectedIndexChanged this
    ''' raises does not change which editor is visible.
    ''' </summary>
    Private Sub TaxControl_StateChanged(taxControl As TaxEntryEditor)
        _isLoading = True

        LocalTaxList.Items.Item(LocalTaxHost.Controls.GetChildIndex(taxControl)) = taxControl.GetName()
        _isLoading = False
    End Sub

    ''' <summary>
    ''' Skipped while _isLoading is set; otherwise shows only the editor at the selected index.
    ''' </summary>
    Private Sub LocalTaxList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LocalTaxList.SelectedIndexChanged
        If (LocalTaxList.SelectedIndex < 0 OrElse _isLoading) Then
            Exit Sub
        End If

        'OCULTAR OTRAS ENTIDADES
        For Each c As Control In LocalTaxHost.Controls
            c.Visible = False
        Next

        'PRESENTAR ENTIDAD SELECCIONADA
        LocalTaxHost.Controls(LocalTaxList.SelectedIndex).Visible = True
    End Sub
#End Region

#Region "Retenciones IVA 6%"
    ''' <summary>
    ''' In read-only mode a user click is undone, so the checked retention lines cannot change.
    ''' </summary>
    Private Sub RetentionItems_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles RetentionItems.ItemCheck
        '//EVALUAR SI SE ESTABLECE UNA NUEVO VALOR NO PARAMETRIZADO
        If (Not _isEditable And Not _isLoading) Then
            e.NewValue = e.CurrentValue
        End If
    End Sub
#End Region

End Class
