' Keeps two lists of child editors in step with two grids on the customer form: ActionButton
' panels with the records grid, and ContactEditor controls with the detail grid. Each grid row's
' Tag holds the same Long id that is appended to its editor's Name, and that shared id is how
' selection, renaming and deletion find the matching row or control. Editor events call back into
' these handlers, which update the grid and raise the modification flag of tab 4 or tab 9. The
' code also routes Ctrl+Tab keys, lazily creates section panels, lays out message fields, saves
' and restores the editors as window state, and reacts to tab changes.
Imports DrataLor								'.Estructuras

Partial Public Class frm_clCliente
    Inherits frmDatos

#Region " Eventos de los paneles "
    ''' <summary>
    ''' Writes into whichever records-grid row is currently selected, not the row matching the
    ''' sender's id, so SelectFieldPanel or SelectRowByTag must already have selected the sender's
    ''' row. Empty text is replaced by the localized reference message number 2.
    ''' </summary>
    Private Sub UpdateFieldGridName(ByVal sender As ActionButton, ByVal Texto As String)
        'Si esta seleccionado
        If GetRecordsGrid().SelectedRows.Count > 0 Then
            With GetRecordsGrid().SelectedRows(0).Cells
                If Texto.Length > 0 Then
                    .Item(StringTable.GetString(-943631203)).Value = Texto
                Else
                    .Item(StringTable.GetString(-943631203)).Value =
                       AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943625122), 2, String.Empty)
                End If
            End With
        End If

        ' Tab 4 is flagged as modified even when no row was selected and nothing was written.
        ObtenerFichas().BotonModificando(4) = True
    End Sub

    ''' <summary>
    ''' Contact counterpart of UpdateFieldGridName: writes into the selected detail-grid row, uses
    ''' reference message number 1 for empty text, and flags tab 9.
    ''' </summary>
    Private Sub UpdateContactGridName(ByVal sender As ContactEditor, ByVal Texto As String)
        'Si esta seleccionado
        If GetDetailGrid().SelectedRows.Count > 0 Then
            With GetDetailGrid().SelectedRows(0).Cells
                If Texto.Length > 0 Then
                    .Item(StringTable.GetString(-943628824)).Value = Texto
                Else
                    .Item(StringTable.GetString(-943628824)).Value =
                       AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943621917), 1, String.Empty)
                End If
            End With
        End If

        ObtenerFichas().BotonModificando(9) = True
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes both the grid row and the panel whose Name matches the
    ''' sender. The row is found by selecting it through the sender's id, so the removed row is the
    ''' selected one.
    ''' </summary>
    Private Sub DeleteFieldPanel(ByVal sender As ActionButton)
        Dim oPanel As ActionButton
        Dim nNombre As String

        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 2, String.Empty),
                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                  StringTable.GetString(-943712925))
        ' DefaultButton2 makes No the default, so pressing Enter cancels and leaves the row and
        ' panel untouched.
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        'Obtiene el nombre
        nNombre = sender.Name

        'Encuentra el objeto
        oPanel = CType(GetFieldPanelContainer().Controls(nNombre), ActionButton)

        'Selecciona el renglón
        SelectRowByTag(sender.CurrentId)

        'Elimina el renglón
        GetRecordsGrid().Rows.Remove(GetRecordsGrid().SelectedRows(0))

        'Quita el elemento
        oPanel.RemoveRowChanged(AddressOf UpdateFieldGridName)
        ' All three handlers added in AddFieldPanel are detached before disposal, so the disposed
        ' panel keeps no delegates pointing back to this form.
        oPanel.RemoveSectionChanged(AddressOf SelectFieldPanel)
        oPanel.RemoveSectionCheck(AddressOf DeleteFieldPanel)

        GetFieldPanelContainer().Controls.Remove(oPanel)

        oPanel.Dispose()
        oPanel = Nothing

        'Activa el botón de modificación
        ObtenerFichas().BotonModificando(4) = True
        ' Reselects the first remaining row so the selection is not left empty; the Tag holds the
        ' row's Long id. With zero rows nothing is selected.
        If GetRecordsGrid().RowCount > 0 Then SelectRowByTag(CLng(GetRecordsGrid().Rows(0).Tag))
    End Sub

    ''' <summary>
    ''' Contact counterpart of DeleteFieldPanel. It uses reference message number 6, the Section29
    ''' container and the detail grid, and flags tab 9.
    ''' </summary>
    Private Sub DeleteContactPanel(ByVal sender As ContactEditor)
        Dim oContacto As ContactEditor
        Dim nNombre As String

        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 6, String.Empty),
                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                  StringTable.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        'Obtiene el nombre
        nNombre = sender.Name

        'Encuentra el objeto
        oContacto = CType(GetSection29().Controls(nNombre), ContactEditor)

        'Selecciona el renglón
        SelectChildRowByTag(sender.CurrentId)

        'Elimina el renglón
        GetDetailGrid().Rows.Remove(GetDetailGrid().SelectedRows(0))

        'Quita el elemento
        oContacto.RemoveContactChanged(AddressOf UpdateContactGridName)
        ' Detaches the same three handlers that AddContactPanel attached.
        oContacto.RemoveValidationFailed(AddressOf SelectContactPanel)
        oContacto.RemoveDeleteRequested(AddressOf DeleteContactPanel)

        GetSection29().Controls.Remove(oContacto)

        oContacto.Dispose()
        oContacto = Nothing

        'Activa el botón de modificación
        ObtenerFichas().BotonModificando(9) = True
        If GetDetailGrid().RowCount > 0 Then SelectChildRowByTag(CLng(GetDetailGrid().Rows(0).Tag))
    End Sub
#End Region

    ''' <summary>
    ''' Makes tab 4 current and selects the row carrying the panel's id. UpdateFieldGridName depends
    ''' on that selection to write into the right row.
    ''' </summary>
    Private Sub SelectFieldPanel(ByVal sender As ActionButton)
        ObtenerFichas().BotonSeleccionado = 4

        SelectRowByTag(sender.CurrentId)
    End Sub

    ''' <summary>
    ''' Makes tab 9 current and selects the contact's detail-grid row, which UpdateContactGridName
    ''' then writes into.
    ''' </summary>
    Private Sub SelectContactPanel(ByVal sender As ContactEditor)
        ObtenerFichas().BotonSeleccionado = 9

        SelectChildRowByTag(sender.CurrentId)
    End Sub

    ''' <summary>
    ''' The selected tab number is converted to a string and matched against the table strings to
    ''' pick an editor. Ctrl+Tab moves to that editor's next item and Ctrl+Shift+Tab to its previous
    ''' item. True is returned only when the move succeeds.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case CStr(ObtenerFichas().BotonSeleccionado)
            Case StringTable.GetString(-943674868)
                Select Case keydata
                    Case Keys.Control Or Keys.Tab
                        If GetSource().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If GetSource().SelectPrevious(True) Then Return True
                End Select

            Case StringTable.GetString(-943620745)
                Select Case keydata
                    Case Keys.Control Or Keys.Tab
                        If GetPhoneEditor().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If GetPhoneEditor().SelectPrevious(True) Then Return True
                End Select

            Case StringTable.GetString(-943647829)
                Select Case keydata
                    Case Keys.Control Or Keys.Tab
                        If GetAddressEditor().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If GetAddressEditor().SelectPrevious(True) Then Return True
                End Select

            Case StringTable.GetString(-943620731)
                Select Case keydata
                    Case Keys.Control Or Keys.Tab
                        If GetFaxEditor().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If GetFaxEditor().SelectPrevious(True) Then Return True
                End Select

            Case StringTable.GetString(-943620688)
                Select Case keydata
                    Case Keys.Control Or Keys.Tab
                        If GetNavigator().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If GetNavigator().SelectPrevious(True) Then Return True
                End Select

            Case StringTable.GetString(-943716559)
                Select Case keydata
                    Case Keys.Control Or Keys.Tab
                        If GetMobileEditor().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If GetMobileEditor().SelectPrevious(True) Then Return True
                End Select
        End Select
        ' Reached for any other tab or key, and whenever the editor could not move, so the base
        ' form still handles the key.
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' PanelID 0 means a new record: a fresh temporary id is drawn and a grid row is appended for
    ''' it. A non-zero id assumes the row already exists. The panel is created hidden and
    ''' fill-docked, named by prefix plus id, loaded from Tabla, and wired to the three handlers.
    ''' </summary>
    Private Function AddFieldPanel(ByVal Texto As String, ByVal PanelID As Long,
                                   ByVal Tabla As Byte) As ActionButton
        Dim oPanel As ActionButton

        'Agrega el renglón
        If PanelID = 0 Then
            ' Rnd(-1) followed by Randomize(n) makes the draws depend only on the current row
            ' count. Duplicates are handled by the retry loop below.
            Rnd(-1)
            Randomize(GetRecordsGrid().RowCount)
            Do
                ' Rnd() is in [0,1), so the id lies between -1 and -5000000 and is never 0, the
                ' "new record" marker. Example: 0.25 gives Int(1250000)+1 = 1250001, so the id is
                ' -1250001.
                PanelID = -CLng(Int(Rnd() * 5000000) + 1)
                For Each FilaActual As DataGridViewRow In GetRecordsGrid().Rows
                    ' Any row already tagged with this id restarts the loop with a new draw. A row
                    ' with no Tag converts to 0, which can never match.
                    If CType(FilaActual.Tag, Long) = PanelID Then Continue Do
                Next
                Exit Do
            Loop
            ' Raising RowCount appends one row at the end, which the next lines address as
            ' RowCount - 1.
            GetRecordsGrid().RowCount += 1
            With GetRecordsGrid().Rows(GetRecordsGrid().RowCount - 1).Cells
                .Item(StringTable.GetString(-943631203)).Value = Texto
            End With
            GetRecordsGrid().Rows(GetRecordsGrid().RowCount - 1).Tag = PanelID
        End If

        'Creación del panel
        oPanel = New ActionButton
        With oPanel
            .DefinirControlAyudaContextual(tltAyuda, Empresa)
            .Left = 300
            .Dock = DockStyle.Fill
            .Visible = False
            ' DeleteFieldPanel finds the panel by this name, so the name must stay unique within
            ' the container. A negative id puts a minus sign into the name.
            .Name = StringTable.GetString(-943694192) & PanelID
            .EliminarVisible = True
            .LoadRecord(PanelID, Tabla)
            ' Editability follows GuardarVisible, so panels are read-only whenever saving is not
            ' offered.
            .SetEditable(GuardarVisible)
            oPanel.AddRowChanged(AddressOf UpdateFieldGridName)
            oPanel.AddSectionChanged(AddressOf SelectFieldPanel)
            oPanel.AddSectionCheck(AddressOf DeleteFieldPanel)
        End With

        ' The panel is added first and then brought to the front, so it sits on top of the other
        ' fill-docked panels in the container.
        GetFieldPanelContainer().Controls.Add(oPanel)
        oPanel.BringToFront()

        Return oPanel
    End Function

    ''' <summary>
    ''' Same flow as AddFieldPanel, for detail-grid contacts. It binds the editor to Empresa,
    ''' _objectType and the help tooltip, and adds the editor to Section29 inside the With block.
    ''' </summary>
    Private Function AddContactPanel(ByVal Texto As String, ByVal ContactoID As Long) As ContactEditor
        Dim oContacto As ContactEditor

        'Agrega el renglón
        If ContactoID = 0 Then
            Rnd(-1)
            Randomize(GetDetailGrid().RowCount)
            Do
                ContactoID = -CLng(Int(Rnd() * 5000000) + 1)
                For Each FilaActual As DataGridViewRow In GetDetailGrid().Rows
                    If CType(FilaActual.Tag, Long) = ContactoID Then Continue Do
                Next
                Exit Do
            Loop
            GetDetailGrid().RowCount += 1
            With GetDetailGrid().Rows(GetDetailGrid().RowCount - 1).Cells
                .Item(StringTable.GetString(-943628824)).Value = Texto
            End With
            GetDetailGrid().Rows(GetDetailGrid().RowCount - 1).Tag = ContactoID
        End If

        'Creación del contacto
        oContacto = New ContactEditor
        With oContacto
            .BindContext(Empresa, _objectType, tltAyuda)
            .Left = 300
            .Dock = DockStyle.Fill
            .Visible = False
            ' Uses the same name prefix as field panels. Lookups are made per container, so
            ' DeleteContactPanel only searches Section29.
            .Name = StringTable.GetString(-943694192) & ContactoID
            .EliminarVisible = True
            .LoadRecord(ContactoID)
            .SetEditable(GuardarVisible)
            oContacto.AddContactChanged(AddressOf UpdateContactGridName)
            oContacto.AddValidationFailed(AddressOf SelectContactPanel)
            oContacto.AddDeleteRequested(AddressOf DeleteContactPanel)
            GetSection29().Controls.Add(oContacto)
            .BringToFront()
        End With

        Return oContacto
    End Function

    ''' <summary>
    ''' Creates a fill-docked ColumnSetupControl under the given name only on the first call. Later
    ''' calls return the existing control by key, and if another control already has that name, that
    ''' control is returned unchanged.
    ''' </summary>
    Private Function GetOrAddSectionPanel(ByVal contenedor As System.Windows.Forms.Control, ByVal nombre As String) _
            As System.Windows.Forms.Control

        If Not contenedor.Controls.ContainsKey(nombre) Then
            ' Layout is suspended while the control is added, so the container does only one
            ' layout pass.
            contenedor.SuspendLayout()
            Dim oPanel As New ColumnSetupControl
            With oPanel
                .Name = nombre
                .Dock = DockStyle.Fill
            End With
            contenedor.Controls.Add(oPanel)
            contenedor.ResumeLayout()
            oPanel = Nothing
        End If

        Return contenedor.Controls.Item(nombre)
    End Function

    ''' <summary>
    ''' Same create-once-by-name pattern, building a RecordListControl.
    ''' </summary>
    Private Function GetOrAddTotalsPanel(ByVal contenedor As System.Windows.Forms.Control, ByVal nombre As String) _
            As System.Windows.Forms.Control

        If Not contenedor.Controls.ContainsKey(nombre) Then
            contenedor.SuspendLayout()
            Dim oPanel As New RecordListControl
            With oPanel
                .Name = nombre
                .Dock = DockStyle.Fill
            End With
            contenedor.Controls.Add(oPanel)
            contenedor.ResumeLayout()
            oPanel = Nothing
        End If

        Return contenedor.Controls.Item(nombre)
    End Function

    ''' <summary>
    ''' Same create-once-by-name pattern, building a RecordBrowserControl.
    ''' </summary>
    Private Function GetOrAddNotesPanel(ByVal contenedor As System.Windows.Forms.Control, ByVal nombre As String) _
           As System.Windows.Forms.Control

        If Not contenedor.Controls.ContainsKey(nombre) Then
            contenedor.SuspendLayout()
            Dim oPanel As New RecordBrowserControl
            With oPanel
                .Name = nombre
                .Dock = DockStyle.Fill
            End With
            contenedor.Controls.Add(oPanel)
            contenedor.ResumeLayout()
            oPanel = Nothing
        End If

        Return contenedor.Controls.Item(nombre)
    End Function

    ''' <summary>
    ''' Same create-once-by-name pattern, building an ObjectBrowser.
    ''' </summary>
    Private Function GetOrAddSummaryPanel(ByVal contenedor As System.Windows.Forms.Control, ByVal nombre As String) _
           As System.Windows.Forms.Control

        If Not contenedor.Controls.ContainsKey(nombre) Then
            contenedor.SuspendLayout()
            Dim oPanel As New ObjectBrowser
            With oPanel
                .Name = nombre
                .Dock = DockStyle.Fill
            End With
            contenedor.Controls.Add(oPanel)
            contenedor.ResumeLayout()
            oPanel = Nothing
        End If

        Return contenedor.Controls.Item(nombre)
    End Function

    ''' <summary>
    ''' Any edit event flags tab 1 as modified, except when the template text box is read-only.
    ''' </summary>
    Private Sub OnBeginEdit(ByVal sender As Object,
                            ByVal e As System.EventArgs)
        If GetTemplateTextBox().ReadOnly Then Exit Sub

        'Cambia el valor de botón para guardar cambios
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Only field messages whose object name equals the one table string get a text box and label.
    ''' </summary>
    Private Sub ShowFieldMessages()
        Dim dcCampo As Estructuras.celCampo

        For Each dcCampo In Campos
            If dcCampo.Mensaje.NombreObjeto = StringTable.GetString(-943625116) Then
                CreateMessageControls(dcCampo.Mensaje)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds one text box and its right-aligned label per message to the messages panel. Rows are
    ''' stacked by the 1-based IndiceObjeto, and both names combine a prefix, the container name and
    ''' the index.
    ''' </summary>
    Private Sub CreateMessageControls(ByVal dcMensaje As Estructuras.celMensaje)
        Dim texto As New TextBox
        Dim lblMensaje As Label

        With texto
            .Name = _
               StringTable.GetString(-943625076) & dcMensaje.NombreContenedor & _
               StringTable.GetString(-943716936) & dcMensaje.IndiceObjeto

            .Text = String.Empty

            .Font = GetTemplateTextBox().Font

            ' The Tag joins a prefix with the message's table and field names.
            .Tag = StringTable.GetString(-943681951) & dcMensaje.Tabla & dcMensaje.Campo
            ' Example: capture control top 10 and height 20, template height 20, IndiceObjeto 3
            ' gives 20+10+6+(26*2) = 88. Index 1 sits 6 px below the capture control.
            .Top = CType(GetCaptureControl2(), System.Windows.Forms.Control).Height + CType(GetCaptureControl2(), System.Windows.Forms.Control).Top + 6 +
               ((GetTemplateTextBox().Height + 6) * (dcMensaje.IndiceObjeto - 1))
            .Left = GetTemplateTextBox().Left
            ' Width is 6 px per character plus 6 px; Longitud 10 gives 66. It is capped at the
            ' width of the max-width control.
            .Width = 6 + (6 * dcMensaje.Longitud)
            If .Width > GetMaxWidthControl().Width Then .Width = GetMaxWidthControl().Width
            .BackColor = System.Drawing.Color.White
        End With

        lblMensaje = New Label
        With lblMensaje
            .Name = StringTable.GetString(-943625065) & dcMensaje.NombreContenedor & _
               StringTable.GetString(-943716936) & dcMensaje.IndiceObjeto
            .Width = GetTemplateLabel().Width
            .Height = GetTemplateLabel().Height
            .TextAlign = ContentAlignment.TopRight
            .Text = dcMensaje.Mensaje
            'Ubica el control
            .Top = texto.Top + 2
            .Left = GetTemplateLabel().Left
            '
            .AutoSize = False
        End With

        'Agrega los controles
        GetMessagesPanel().Controls.Add(texto)
        GetMessagesPanel().Controls.Add(lblMensaje)

        '
        texto = Nothing
        lblMensaje = Nothing
    End Sub

    ''' <summary>
    ''' The base image is saved first. Then, only when Indice is 0, each field panel is saved under
    ''' 1-based indexes, followed by the records-grid row count. Each contact is saved with its
    ''' contact-type index under a key ending in its number, followed by the detail-grid row count.
    ''' Numbering follows the order of each Controls collection.
    ''' </summary>
    Protected Overrides Sub GuardarImagenVentana()
        Dim oPanel As ActionButton
        Dim iIndice As Integer

        MyBase.GuardarImagenVentana()

        If Indice = 0 Then
            'Guarda los paneles de campos
            iIndice = 1
            ' The typed loop variable means every control in the container must be an
            ' ActionButton, or the cast throws.
            For Each oPanel In GetFieldPanelContainer().Controls
                AppGlobals.Functions.GuardarImagenVentana(oPanel, Nombre, Empresa, Indice, StringTable.GetString(-943625122), iIndice)
                iIndice += 1
            Next

            AppGlobals.Functions.GuardarPropiedadVentana(Nombre, Empresa, Indice, StringTable.GetString(-943625122),
                                                         GetRecordsGrid().RowCount.ToString, True)

            'Guarda los contactos
            iIndice = 1
            ' Every control in Section29 must be a ContactEditor for this typed loop to succeed.
            For Each oContacto As ContactEditor In GetSection29().Controls
                'Salva la información
                AppGlobals.Functions.GuardarImagenVentana(oContacto, Nombre, Empresa, Indice, StringTable.GetString(-943621917), iIndice)
                AppGlobals.Functions.GuardarPropiedadVentana(Nombre, Empresa, Indice, StringTable.GetString(-943625026) & iIndice,
                                                             CStr(oContacto.IndiceTipoContacto), False)
                iIndice += 1
            Next

            '
            AppGlobals.Functions.GuardarPropiedadVentana(Nombre, Empresa, Indice, StringTable.GetString(-943621917),
                                                         GetDetailGrid().RowCount.ToString, False)

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the editors from the counts and images stored by GuardarImagenVentana. Field panels
    ''' are restored only when the records grid's Tag is 1, and contacts only when the detail grid's
    ''' Tag is 1. All of this runs only when Indice is 0.
    ''' </summary>
    Protected Overrides Sub LeerImagenVentana()
        Dim fichasActuales As objFichas.Fichas
        MyBase.LeerImagenVentana()
        'Recupera los datos de la ventana!
        If Indice = 0 Then
            'Lee los paneles de campos
            If CByte(GetRecordsGrid().Tag) = 1 Then
                ' A stored count of 0 skips the loop, so no panels or grid rows are created.
                For iIndice As Integer = 1 To CInt(AppGlobals.Functions.LeerPropiedadVentana(Nombre, Empresa, Indice, StringTable.GetString(-943625122),
                                                                  StringTable.GetString(-943711661)))
                    ' The Contains check adds the tab-4 toolstrip button only once, however many
                    ' panels are restored. When it is added, the navigator's add button is hidden
                    ' as well.
                    If Not ObtenerFichas().Botones.Contains(StringTable.GetString(-943626767)) Then
                        fichasActuales = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales,
                                               StringTable.GetString(-943626767), 4, StringTable.GetString(-943674868), String.Empty,
                                               4, Nothing, 1, 1)
                        EstablecerFichas(fichasActuales)
                        ObtenerFichas().Dibujar = True
                        PrepararBoton(4)
                        GetRecordNavigator().AgregarVisible = False
                    End If
                    ' Passing id 0 makes AddFieldPanel append a new grid row with a temporary id.
                    ' The saved image for that index is then applied to the new panel.
                    AppGlobals.Functions.LeerImagenVentana(AddFieldPanel(AppGlobals.Variables.MostrarSistema(
                                                                 StringTable.GetString(-943710376), 28), 0, 0), _
                                Nombre, Empresa, Indice, StringTable.GetString(-943625122), iIndice)
                Next
            End If

            'Lee los contactos
            If CByte(GetDetailGrid().Tag) = 1 Then
                ' Contact 1 reuses the control at index 0 of Section29 instead of creating one, so
                ' that container must already hold a ContactEditor there.
                Dim oPrimerContacto As ContactEditor = CType(GetSection29().Controls(0), ContactEditor)
                oPrimerContacto.IndiceTipoContacto = CInt(AppGlobals.Functions.LeerPropiedadVentana(Nombre, Empresa, Indice,
                    StringTable.GetString(-943625026) & 1, StringTable.GetString(-943711661)))
                AppGlobals.Functions.LeerImagenVentana(GetSection29().Controls(0), Nombre, Empresa, Indice, StringTable.GetString(-943621917), 1)

                ' Only contacts 2 and later are created here. A stored count of 1 or less skips
                ' the loop.
                For jIndice As Integer = 2 To CInt(AppGlobals.Functions.LeerPropiedadVentana(Nombre, Empresa, Indice, StringTable.GetString(-943621917),
                    StringTable.GetString(-943711661)))
                    ' Empty text with id 0 appends a detail row whose name cell is empty until the
                    ' editor raises its change event.
                    Dim newContacto As ContactEditor = AddContactPanel(String.Empty, 0)
                    newContacto.IndiceTipoContacto = CInt(AppGlobals.Functions.LeerPropiedadVentana(Nombre, Empresa, Indice,
                        StringTable.GetString(-943625026) & jIndice, StringTable.GetString(-943711661)))
                    AppGlobals.Functions.LeerImagenVentana(newContacto,
                        Nombre, Empresa, Indice, StringTable.GetString(-943621917), jIndice)
                    newContacto = Nothing
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets the TabFlags entry for the tab named by the sender. For the third tab it also sets the
    ''' radio options and the visibility of the info controls. Every call then restarts the refresh
    ''' timer.
    ''' </summary>
    Private Sub OnTabSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case StringTable.GetString(-943665597)
                TabFlags(0) = True
            Case StringTable.GetString(-943654494)
                TabFlags(1) = True
            Case StringTable.GetString(-943657172)
                TabFlags(2) = True

                If Indice = 0 Then
                    ' When Indice is 0, a caption exactly 14 characters long checks option one,
                    ' and any other length checks option two.
                    If CType(sender, System.Windows.Forms.Control).Text.Length = 14 Then
                        GetRadioOptionOne().Checked = True
                    Else
                        GetRadioOptionTwo().Checked = True
                    End If
                End If

                ' The caption is compared after removing one table string and trimming. Only an
                ' exact match shows the info label and the search box.
                GetInfoLabel().Visible = (CType(sender, System.Windows.Forms.Control).Text.Replace(StringTable.GetString(-943718328), String.Empty).Trim = StringTable.GetString(-943621129))
                GetSearchTextBox().Visible = (CType(sender, System.Windows.Forms.Control).Text.Replace(StringTable.GetString(-943718328), String.Empty).Trim = StringTable.GetString(-943621129))
                ' The option-two detail follows the radio, including a state set just above.
                GetOptionTwoDetail().Visible = GetRadioOptionTwo().Checked
        End Select

        ' Stopping before starting resets the countdown, so rapid tab changes lead to a single
        ' tick after the last change.
        GetRefreshTimer39().Stop()
        GetRefreshTimer39().Start()
    End Sub

End Class
